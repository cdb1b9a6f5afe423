// Stand-in for the vendor's web services that TaskPilot calls through its SOAP proxies
// (TaskPilotVerifyLicense.License and TaskPilotWebService.taskpilot): a small local SOAP 1.1 server.
// The licence service knows no licence and refuses every check; the support service stores the
// feedback and error reports it receives in text files and answers success, and names the latest
// version on offer from the file version.txt of its data folder.
// Usage: LocalWebService.exe [port] [data folder]   (defaults: 8731, the current folder)
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;

namespace LocalWebService
{
    public static class Program
    {
        public const int DefaultPort = 8731;

        public static int Main(string[] args)
        {
            int port = DefaultPort;
            if (args.Length > 0 && !int.TryParse(args[0], NumberStyles.Integer, CultureInfo.InvariantCulture, out port))
            {
                Console.Error.WriteLine("usage: LocalWebService.exe [port] [data folder]");
                return 2;
            }
            string dataFolder = Path.GetFullPath(args.Length > 1 ? args[1] : ".");
            Directory.CreateDirectory(dataFolder);

            var services = new Services(dataFolder);
            var listener = new HttpListener();
            listener.Prefixes.Add("http://localhost:" + port + "/");
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            Console.WriteLine("Listening on http://localhost:{0}{1} and {2}", port, Services.LicensePath, Services.SupportPath);
            Console.WriteLine("Received messages go to {0}", dataFolder);

            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (HttpListenerException) { break; }
                services.Handle(context);
            }
            return 0;
        }
    }
}
