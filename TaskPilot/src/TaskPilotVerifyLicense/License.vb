' Written for this build: the client proxy of the licence web service, as a web reference would
' have generated it; the program calls it (LicenseValidator, UnlockCurrentLicense) but the generated
' file was not in the source. Its data class, LicenseResults, is in TaskPilot.wsdl.vb. The address
' comes from the setting LICENSE_SERVICE_URL.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace TaskPilotVerifyLicense

    ''' <summary>
    ''' SOAP 1.1 client of the licence service. The XML namespace is the one LicenseResults carries,
    ''' so requests and replies match the service's.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="LicenseSoap", [Namespace]:="TaskPilotWebService")> _
    Public Class License
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

#Region " Constructor "
        ''' <summary>
        ''' The address is a setting of the program, not a literal, so the service can be moved
        ''' without a rebuild. Its default is the local service (the stand-in started on this
        ''' machine).
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = CStr([Global].applicationSettings.DefaultItem("LICENSE_SERVICE_URL", "http://localhost:8731/TaskPilotWS/License.asmx"))
        End Sub
#End Region

#Region " VerifyLicense "
        ''' <summary>
        ''' Checks the (enciphered) licence key against the seats registered for it. The reply's
        ''' Value says why a licence is refused: -999, -100, -200 or -300 (see LicenseValidator).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("TaskPilotWebService/VerifyLicense", RequestNamespace:="TaskPilotWebService", ResponseNamespace:="TaskPilotWebService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function VerifyLicense(ByVal licenseKey As String, ByVal hdSerialNo As String, ByVal computerInfo As String, ByVal returnValue As Integer) As LicenseResults
            Dim results() As Object = Me.Invoke("VerifyLicense", New Object() {licenseKey, hdSerialNo, computerInfo, returnValue})
            Return CType(results(0), LicenseResults)
        End Function

        ''' <summary>
        ''' The check runs in the background so a slow or absent service does not hold up the start;
        ''' the callback collects the reply with EndVerifyLicense.
        ''' </summary>
        Public Function BeginVerifyLicense(ByVal licenseKey As String, ByVal hdSerialNo As String, ByVal computerInfo As String, ByVal returnValue As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("VerifyLicense", New Object() {licenseKey, hdSerialNo, computerInfo, returnValue}, callback, asyncState)
        End Function

        Public Function EndVerifyLicense(ByVal asyncResult As System.IAsyncResult) As LicenseResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), LicenseResults)
        End Function
#End Region

#Region " UnActivateLicense "
        ''' <summary>
        ''' Frees the seat held by another activation of the same licence; a Value above 0 means the
        ''' seat was freed (UnlockCurrentLicense).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("TaskPilotWebService/UnActivateLicense", RequestNamespace:="TaskPilotWebService", ResponseNamespace:="TaskPilotWebService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UnActivateLicense(ByVal appLicenseKey As System.Guid) As LicenseResults
            Dim results() As Object = Me.Invoke("UnActivateLicense", New Object() {appLicenseKey})
            Return CType(results(0), LicenseResults)
        End Function
#End Region

    End Class

End Namespace
