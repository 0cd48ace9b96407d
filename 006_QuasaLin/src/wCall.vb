' Sends a command to the host server through a callback URL built from the configured host
' address, and returns the server's text reply. Any failure is logged and yields an empty string.
' The host name is first reduced to a bare host by the shared helper. Each request uses its own
' short-lived WebClient.
Imports System.Net

Public Class wCall
    Implements IDisposable
    Private WC As New WebClient

    Public Sub Initialize()

    End Sub

    Friend Function IssueSvrCmd(ByVal PluginData As String) As String

        Dim Result As String = String.Empty

        Try
            Dim SvrName As String = cleanUpServerName(Globals.HostServerAddress.ToString, True)
            ' PluginData is URL-encoded so that spaces or ampersands in it stay inside the single
            ' query parameter.
            Dim CbURI As String = "https://" + SvrName.ToString + "/LabTech/callback.aspx?PluginID=1062&PluginData=" + System.Net.WebUtility.UrlEncode(PluginData).ToString

            ' This check runs after the URL is built, so an empty host sends no request and
            ' returns the empty result.
            If String.IsNullOrEmpty(SvrName) Then Return Result
            Globals.Logevent("Command issued to: " + SvrName.ToString)

            Using _webC As New WebClient
                Result = _webC.DownloadString(CbURI)
            End Using

        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
        End Try

        Return Result
    End Function

    Public Shared Function cleanUpServerName(ByVal strServername As String, ByVal StripPortToo As Boolean) As String
        If strServername Is Nothing Then Return Nothing
        Dim newServerName As String = String.Empty
        Try
            If Not strServername.Contains("//") And Not strServername.Contains(":") Then Return strServername
            If strServername.Contains("//") Then newServerName = strServername.Split(New Char() {CChar("/")})(2)
            'Strip off port
            If StripPortToo And strServername.Contains(":") Then
                ' In VB, = Nothing is also true for an empty string, so input without "//", such
                ' as "host:80", becomes "host".
                If newServerName = Nothing Then
                    newServerName = strServername.Split(New Char() {CChar(":")})(0)
                Else
                    newServerName = newServerName.Split(New Char() {CChar(":")})(0)
                End If
            ElseIf newServerName = Nothing Then
                ' Input with a ":" keeps its port here, because stripping was not requested.
                newServerName = strServername
            End If
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
        End Try
        Return newServerName
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                WC.Dispose()
            End If
        End If
        ' The flag is set on every call, so repeated Dispose calls skip disposing WC again.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region

End Class
