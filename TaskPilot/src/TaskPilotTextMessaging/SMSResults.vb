' Result record for a text-messaging call, mapped to XML in the declared namespace, bundling
' sign-on and send results with numeric codes and messages.
Imports System.Xml.Serialization

Namespace TaskPilotTextMessaging
<XmlTypeAttribute(Namespace:="http://www.taskservice.example/TaskPilotWS/TextMessaging")> _
Public Class SMSResults
    Public ErrorMessage As String
    Public SignOnResults As SMSSignOnResults
    Public HitsRemaining As Integer
    Public InfoMessage As String
    Public ResponseMessage As String
    Public ResponseCode As Integer
    Public SendMessageResults As SMSSendTextMessageResults
    Public WebServiceCode As Integer
End Class
End Namespace
