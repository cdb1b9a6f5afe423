' Defines the license-check result returned by the web service, mapped to the
' "TaskPilotWebService" XML namespace so a serialized response deserializes into these public
' fields.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TaskPilotVerifyLicense
    
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="TaskPilotWebService")>  _
    Public Class LicenseResults
        
        Public Message As String
        
        Public Value As Integer
        
        Public CurrentAppLicenseKey As System.Guid
        
        Public IsValid As Boolean
    End Class
    
End Namespace
