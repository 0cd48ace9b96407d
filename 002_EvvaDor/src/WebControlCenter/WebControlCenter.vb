Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace WebControlCenter

    ''' <summary>
    ''' Client of the host's web service (&lt;server&gt;/Labtech/ControlCenter.asmx, SOAP 1.1,
    ''' document/literal): the web methods the installer calls. Each takes the user's name and
    ''' password and runs its SQL on the host's database.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="ControlCenterSoap", [Namespace]:="http://tempuri.org/")>
    Partial Public Class WebControlCenter
        Inherits SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.EvvaDor.My.MySettings.Default.AddinInstaller_WebControlCenter_WebControlCenter
        End Sub

        ''' <summary>The first value of the query's first row; defaultValue when there is none or the SQL fails.</summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/GetValue", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetValue(ByVal userName As String, ByVal password As String, ByVal sql As String, ByVal defaultValue As String, ByVal culture As String) As String
            Return CType(Me.Invoke("GetValue", New Object() {userName, password, sql, defaultValue, culture})(0), String)
        End Function

        ''' <summary>Runs the SQL; the number of rows it changed.</summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/Execute", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Execute(ByVal userName As String, ByVal password As String, ByVal sql As String, ByVal culture As String) As Integer
            Return CType(Me.Invoke("Execute", New Object() {userName, password, sql, culture})(0), Integer)
        End Function

        ''' <summary>Runs the SQL with the bytes bound to the named parameter (e.g. ?alfa).</summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/CommandExecute", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub CommandExecute(ByVal userName As String, ByVal password As String, ByVal sql As String, ByVal parameterName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal data() As Byte, ByVal culture As String)
            Me.Invoke("CommandExecute", New Object() {userName, password, sql, parameterName, data, culture})
        End Sub
    End Class
End Namespace
