' Written for this build: the client proxy of the support web service, as a web reference would have
' generated it; the program calls it (CustomerSupport, Exceptions) but the generated file was not in
' the source. The address comes from the setting SUPPORT_SERVICE_URL.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace TaskPilotWebService

    ''' <summary>
    ''' SOAP 1.1 client of the support service: customer feedback and error reports.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="taskpilotSoap", [Namespace]:="TaskPilotWebService")> _
    Public Class taskpilot
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

#Region " Constructor "
        ''' <summary>
        ''' The address is a setting of the program, not a literal; its default is the local service
        ''' (the stand-in started on this machine).
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = CStr([Global].applicationSettings.DefaultItem("SUPPORT_SERVICE_URL", "http://localhost:8731/TaskPilotWS/taskpilot.asmx"))
        End Sub
#End Region

#Region " CustomerFeedback "
        ''' <summary>
        ''' Sends one feedback message from the Customer Support form. True when the service has
        ''' stored it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("TaskPilotWebService/CustomerFeedback", RequestNamespace:="TaskPilotWebService", ResponseNamespace:="TaskPilotWebService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function CustomerFeedback(ByVal applicationTitle As String, ByVal version As String, ByVal subject As String, ByVal feedback As String, ByVal firstName As String, ByVal lastName As String, ByVal email As String, ByVal contactMe As Boolean, ByVal product As String, ByVal licenseKey As String, ByVal isTrial As Boolean, ByVal dateSent As String) As Boolean
            Dim results() As Object = Me.Invoke("CustomerFeedback", New Object() {applicationTitle, version, subject, feedback, firstName, lastName, email, contactMe, product, licenseKey, isTrial, dateSent})
            Return CType(results(0), Boolean)
        End Function
#End Region

#Region " LatestVersion "
        ''' <summary>
        ''' The latest version of the program on offer, as "major.minor.build.revision"; empty when
        ''' the service offers none (Updater).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("TaskPilotWebService/LatestVersion", RequestNamespace:="TaskPilotWebService", ResponseNamespace:="TaskPilotWebService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function LatestVersion() As String
            Dim results() As Object = Me.Invoke("LatestVersion", New Object() {})
            Return CType(results(0), String)
        End Function
#End Region

#Region " SubmitException "
        ''' <summary>
        ''' Reports an error the user chose to send. Exceptions sends it in the background and does
        ''' not wait for the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("TaskPilotWebService/SubmitException", RequestNamespace:="TaskPilotWebService", ResponseNamespace:="TaskPilotWebService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SubmitException(ByVal exceptionText As String, ByVal applicationTitle As String, ByVal version As String, ByVal licenseKey As String) As Boolean
            Dim results() As Object = Me.Invoke("SubmitException", New Object() {exceptionText, applicationTitle, version, licenseKey})
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginSubmitException(ByVal exceptionText As String, ByVal applicationTitle As String, ByVal version As String, ByVal licenseKey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SubmitException", New Object() {exceptionText, applicationTitle, version, licenseKey}, callback, asyncState)
        End Function
#End Region

    End Class

End Namespace
