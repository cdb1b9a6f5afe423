// Stand-in for the vendor's web services (see Program.cs): the SOAP endpoints and what they do.
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;

namespace LocalWebService
{
    public class Services
    {
        /// <summary>The XML namespace of the proxies' WebServiceBinding and SoapDocumentMethod attributes.</summary>
        public const string Ns = "TaskPilotWebService";
        public const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
        public const string LicensePath = "/TaskPilotWS/License.asmx";
        public const string SupportPath = "/TaskPilotWS/taskpilot.asmx";

        /// <summary>The refusal code: TaskPilot's LicenseValidator treats -200 (no seat for this key) as an invalid licence.</summary>
        public const int NotRegistered = -200;

        private readonly string _feedbackFile;
        private readonly string _exceptionFile;
        private readonly string _versionFile;

        public Services(string dataFolder)
        {
            _feedbackFile = Path.Combine(dataFolder, "feedback.log");
            _exceptionFile = Path.Combine(dataFolder, "exceptions.log");
            _versionFile = Path.Combine(dataFolder, "version.txt");
        }

        public void Handle(HttpListenerContext context)
        {
            HttpListenerRequest request = context.Request;
            string path = request.Url.AbsolutePath;
            try
            {
                if (request.HttpMethod == "GET")
                {
                    Reply(context, 200, "text/plain", "TaskPilot local web services: POST SOAP 1.1 to " + LicensePath + " (VerifyLicense, UnActivateLicense) and " + SupportPath + " (CustomerFeedback, SubmitException, LatestVersion).\n");
                    return;
                }
                if (request.HttpMethod != "POST")
                {
                    Reply(context, 405, "text/plain", "POST only\n");
                    return;
                }

                // SOAP 1.1 names the operation in the SOAPAction header, quoted: "TaskPilotWebService/VerifyLicense".
                string action = (request.Headers["SOAPAction"] ?? "").Trim().Trim('"');
                var doc = new XmlDocument();
                using (var reader = new StreamReader(request.InputStream, Encoding.UTF8)) doc.LoadXml(reader.ReadToEnd());
                XmlElement call = FirstElement(BodyOf(doc));
                if (call == null || call.NamespaceURI != Ns)
                    throw new SoapFault("soap:Client", "The body holds no call in the namespace " + Ns + ".");
                if (action.Length > 0 && action != Ns + "/" + call.LocalName)
                    throw new SoapFault("soap:Client", "SOAPAction " + action + " does not match the call " + call.LocalName + ".");

                string result;
                if (string.Equals(path, LicensePath, StringComparison.OrdinalIgnoreCase) && call.LocalName == "VerifyLicense")
                    result = VerifyLicense(call);
                else if (string.Equals(path, LicensePath, StringComparison.OrdinalIgnoreCase) && call.LocalName == "UnActivateLicense")
                    result = UnActivateLicense(call);
                else if (string.Equals(path, SupportPath, StringComparison.OrdinalIgnoreCase) && call.LocalName == "CustomerFeedback")
                    result = CustomerFeedback(call);
                else if (string.Equals(path, SupportPath, StringComparison.OrdinalIgnoreCase) && call.LocalName == "SubmitException")
                    result = SubmitException(call);
                else if (string.Equals(path, SupportPath, StringComparison.OrdinalIgnoreCase) && call.LocalName == "LatestVersion")
                    result = LatestVersion();
                else
                    throw new SoapFault("soap:Client", "No operation " + call.LocalName + " at " + path + ".");

                Reply(context, 200, "text/xml; charset=utf-8", Envelope(result));
            }
            catch (SoapFault fault)
            {
                Console.WriteLine("{0} {1}: fault {2}", DateTime.Now.ToString("s"), path, fault.Message);
                Reply(context, 500, "text/xml; charset=utf-8", Envelope(FaultXml(fault.Code, fault.Message)));
            }
            catch (XmlException ex)
            {
                Reply(context, 500, "text/xml; charset=utf-8", Envelope(FaultXml("soap:Client", "The request is no XML: " + ex.Message)));
            }
            catch (Exception ex)
            {
                Console.WriteLine("{0} {1}: {2}", DateTime.Now.ToString("s"), path, ex);
                Reply(context, 500, "text/xml; charset=utf-8", Envelope(FaultXml("soap:Server", ex.Message)));
            }
        }

        #region Licence service
        /// <summary>No licence is registered here, so every check is refused.</summary>
        private static string VerifyLicense(XmlElement call)
        {
            Console.WriteLine("{0} VerifyLicense from \"{1}\": refused", DateTime.Now.ToString("s"), Arg(call, "computerInfo"));
            return LicenseResponse("VerifyLicense", "This licence key is not registered with the licence service.", NotRegistered, Guid.Empty, false);
        }

        /// <summary>No activation is registered here, so there is none to release.</summary>
        private static string UnActivateLicense(XmlElement call)
        {
            Console.WriteLine("{0} UnActivateLicense {1}: refused", DateTime.Now.ToString("s"), Arg(call, "appLicenseKey"));
            return LicenseResponse("UnActivateLicense", "No activation of this licence is registered, so none can be released.", NotRegistered, Guid.Empty, false);
        }

        private static string LicenseResponse(string operation, string message, int value, Guid key, bool isValid)
        {
            // LicenseResults: its fields in the namespace of its XmlType, the proxies' namespace.
            return "<" + operation + "Response xmlns=\"" + Ns + "\"><" + operation + "Result>"
                + "<Message>" + Escape(message) + "</Message>"
                + "<Value>" + value.ToString(CultureInfo.InvariantCulture) + "</Value>"
                + "<CurrentAppLicenseKey>" + key.ToString() + "</CurrentAppLicenseKey>"
                + "<IsValid>" + (isValid ? "true" : "false") + "</IsValid>"
                + "</" + operation + "Result></" + operation + "Response>";
        }
        #endregion

        #region Support service
        private string CustomerFeedback(XmlElement call)
        {
            var record = new StringBuilder();
            record.AppendLine("==== Feedback received " + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture));
            record.AppendLine("Title: " + Arg(call, "applicationTitle"));
            record.AppendLine("Version: " + Arg(call, "version"));
            record.AppendLine("Subject: " + Arg(call, "subject"));
            record.AppendLine("Sender: " + (Arg(call, "firstName") + " " + Arg(call, "lastName")).Trim() + " <" + Arg(call, "email") + ">");
            record.AppendLine("Contact me: " + Arg(call, "contactMe"));
            record.AppendLine("Product: " + Arg(call, "product"));
            record.AppendLine("Trial: " + Arg(call, "isTrial"));
            record.AppendLine("Licence key: " + OneLine(Arg(call, "licenseKey")));
            record.AppendLine("Date sent: " + Arg(call, "dateSent"));
            record.AppendLine("Text:");
            record.Append(Indent(Arg(call, "feedback")));
            Store(_feedbackFile, record.ToString());
            Console.WriteLine("{0} CustomerFeedback \"{1}\": stored in {2}", DateTime.Now.ToString("s"), Arg(call, "subject"), _feedbackFile);
            return BooleanResponse("CustomerFeedback", true);
        }

        private string SubmitException(XmlElement call)
        {
            var record = new StringBuilder();
            record.AppendLine("==== Error report received " + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture));
            record.AppendLine("Title: " + Arg(call, "applicationTitle"));
            record.AppendLine("Version: " + Arg(call, "version"));
            record.AppendLine("Subject: Error report");
            record.AppendLine("Sender: " + OneLine(Arg(call, "licenseKey")));
            record.AppendLine("Text:");
            record.Append(Indent(Arg(call, "exceptionText")));
            Store(_exceptionFile, record.ToString());
            Console.WriteLine("{0} SubmitException: stored in {1}", DateTime.Now.ToString("s"), _exceptionFile);
            return BooleanResponse("SubmitException", true);
        }

        /// <summary>
        /// The latest version on offer is the first line of version.txt in the data folder, a file a
        /// user can edit; without it the service offers none (an empty answer).
        /// </summary>
        private string LatestVersion()
        {
            string version = "";
            if (File.Exists(_versionFile))
            {
                string[] lines = File.ReadAllLines(_versionFile);
                if (lines.Length > 0) version = lines[0].Trim();
            }
            Console.WriteLine("{0} LatestVersion: \"{1}\"", DateTime.Now.ToString("s"), version);
            return "<LatestVersionResponse xmlns=\"" + Ns + "\"><LatestVersionResult>" + Escape(version)
                + "</LatestVersionResult></LatestVersionResponse>";
        }

        private static string BooleanResponse(string operation, bool value)
        {
            return "<" + operation + "Response xmlns=\"" + Ns + "\"><" + operation + "Result>" + (value ? "true" : "false")
                + "</" + operation + "Result></" + operation + "Response>";
        }

        private static void Store(string file, string record)
        {
            File.AppendAllText(file, record + Environment.NewLine, new UTF8Encoding(false));
        }
        #endregion

        #region SOAP helpers
        private static XmlElement BodyOf(XmlDocument doc)
        {
            XmlElement envelope = doc.DocumentElement;
            if (envelope == null || envelope.LocalName != "Envelope" || envelope.NamespaceURI != SoapNs)
                throw new SoapFault("soap:VersionMismatch", "A SOAP 1.1 envelope is expected.");
            foreach (XmlNode node in envelope.ChildNodes)
                if (node is XmlElement && node.LocalName == "Body" && node.NamespaceURI == SoapNs) return (XmlElement)node;
            throw new SoapFault("soap:Client", "The envelope has no body.");
        }

        private static XmlElement FirstElement(XmlElement parent)
        {
            foreach (XmlNode node in parent.ChildNodes)
                if (node is XmlElement) return (XmlElement)node;
            return null;
        }

        /// <summary>A parameter of the call; an absent or nil one reads as empty.</summary>
        private static string Arg(XmlElement call, string name)
        {
            XmlElement arg = call[name, Ns];
            return arg == null ? "" : arg.InnerText;
        }

        private static string OneLine(string text)
        {
            return text.Replace("\r", " ").Replace("\n", " ").Trim();
        }

        private static string Indent(string text)
        {
            var sb = new StringBuilder();
            foreach (string line in text.Replace("\r\n", "\n").Split('\n')) sb.AppendLine("    " + line);
            return sb.ToString();
        }

        private static string Escape(string text)
        {
            return text.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;");
        }

        private static string Envelope(string body)
        {
            return "<?xml version=\"1.0\" encoding=\"utf-8\"?>"
                + "<soap:Envelope xmlns:soap=\"" + SoapNs + "\" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\">"
                + "<soap:Body>" + body + "</soap:Body></soap:Envelope>";
        }

        private static string FaultXml(string code, string message)
        {
            return "<soap:Fault><faultcode>" + code + "</faultcode><faultstring>" + Escape(message) + "</faultstring></soap:Fault>";
        }

        private static void Reply(HttpListenerContext context, int status, string contentType, string text)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(text);
            context.Response.StatusCode = status;
            context.Response.ContentType = contentType;
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.OutputStream.Close();
        }
        #endregion
    }

    public class SoapFault : Exception
    {
        public readonly string Code;
        public SoapFault(string code, string message) : base(message) { Code = code; }
    }
}
