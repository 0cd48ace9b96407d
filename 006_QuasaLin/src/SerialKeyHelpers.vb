Imports System.Net
Imports LabTech.Interfaces

''' <summary>
''' The licence check: asks the licence server (TWLS, at the TWLS_URL_* resources) for the product
''' type and the subscription state of the licence key, and keeps the answers with the time of the
''' last answer in plugin_tw_properties. A server that cannot be reached or refuses gives no answer,
''' and nothing is saved then.
''' </summary>
Public Class SerialKeyHelpers
    ''' <summary>Stored answers stay good for this many days without a new one.</summary>
    Private Const GraceDays As Integer = 7

    Private Shared Sub SaveProperty(host As IControlCenter, column As String, value As String)
        RunSql(host, "INSERT INTO plugin_tw_properties (id, " & column & ", TWLicenseUpdated) VALUES (1, @Value, NOW()) ON DUPLICATE KEY UPDATE " & column & " = @Value, TWLicenseUpdated = NOW();", "@Value", value)
    End Sub

    ''' <summary>Asks the licence server; an error or a refusal gives String.Empty.</summary>
    Private Shared Function AskLicenseServer(url As String) As String
        Try
            Using wc As New WebClient()
                Dim reply As String = wc.DownloadString(url).Trim()
                Return If(reply = String.Empty, String.Empty, reply)
            End Using
        Catch ex As Exception
            Logevent("TWLS request failed: " & ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>True also for an install that was never activated (no answer stored yet).</summary>
    Public Shared Function WasLicenseUpdatedWithinGracePeriod(host As IControlCenter) As Boolean
        Return ReadProperty(host, "IFNULL(TWLicenseUpdated >= NOW() - INTERVAL " & GraceDays & " DAY, 1)") = "1"
    End Function

    Public Shared Function GetTwProductTypeFromDb(host As IControlCenter) As String
        Return ReadProperty(host, "TWProductType")
    End Function

    Public Shared Function GetTwSubscriptionStatusFromDb(host As IControlCenter) As String
        Return ReadProperty(host, "TWSubscriptionStatus")
    End Function

    Public Shared Function GetTwLicenseKeyFromDb(host As IControlCenter) As String
        Return ReadProperty(host, "TWLicenseKey")
    End Function

    ''' <summary>The product type ("gold", "free") that the licence server gives the key.</summary>
    Public Shared Function RequestProductType(host As IControlCenter, licenseKey As String) As String
        If String.IsNullOrEmpty(licenseKey) Then Return String.Empty
        Return AskLicenseServer(My.Resources.TWLS_URL_Authentication & Uri.EscapeDataString(licenseKey) & "&productType=true")
    End Function

    ''' <summary>
    ''' The subscription state ("active", "trial", "suspended", "revoked", or "mod" and the location
    ''' ids whose policies are withdrawn) that the licence server gives the key; registerInstallation
    ''' also registers this installation.
    ''' </summary>
    Public Shared Function RequestAuthorizationToInstall(host As IControlCenter, licenseKey As String, registerInstallation As Boolean) As String
        If String.IsNullOrEmpty(licenseKey) Then Return String.Empty
        Return AskLicenseServer(My.Resources.TWLS_URL_Authentication & Uri.EscapeDataString(licenseKey) & If(registerInstallation, "&registerInstallation=true", String.Empty))
    End Function

    Public Shared Sub SaveTwProductType(host As IControlCenter, productType As String)
        If productType <> String.Empty Then SaveProperty(host, "TWProductType", productType)
    End Sub

    Public Shared Sub SaveTwLicenseState(host As IControlCenter, state As String)
        If state <> String.Empty Then SaveProperty(host, "TWSubscriptionStatus", state)
    End Sub

    ''' <summary>Saves a key that the licence server accepted.</summary>
    Public Shared Sub SaveTwLicenseKey(host As IControlCenter, licenseKey As String)
        SaveProperty(host, "TWLicenseKey", licenseKey)
    End Sub

    ''' <summary>No source of newer versions is configured, so this build is taken as current.</summary>
    Public Shared Function TWNeedsUpdate() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Asks the licence server again for the stored key and keeps its answers; the globals then
    ''' follow the stored answers while they are within the grace period, else "free"/"trial".
    ''' </summary>
    Public Shared Sub UpdateMyLicense(host As IControlCenter)
        Try
            Dim licenseKey As String = GetTwLicenseKeyFromDb(host)
            If licenseKey = String.Empty Then
                MyProductType = "virgin"
                Return
            End If
            SaveTwProductType(host, RequestProductType(host, licenseKey))
            SaveTwLicenseState(host, RequestAuthorizationToInstall(host, licenseKey, False))
            If WasLicenseUpdatedWithinGracePeriod(host) Then
                MyProductType = GetTwProductTypeFromDb(host)
                MyProductSubscriptionStatus = GetTwSubscriptionStatusFromDb(host)
            Else
                MyProductType = "free"
                MyProductSubscriptionStatus = "trial"
            End If
        Catch ex As Exception
            Logevent("UpdateMyLicense threw exception: " & ex.Message)
        End Try
    End Sub

    ''' <summary>Reports the number of licences in use to the licence server (JSON POST of a LicenseReport).</summary>
    Public Shared Function PostNumberOfLicensesUsed(host As IControlCenter, licenseKey As String, used As String, available As String, version As String, pollInfo As List(Of PollInfo)) As String
        Try
            Dim report As New LicenseReport(licenseKey, CInt(Val(used)), CInt(Val(available)), version, pollInfo)
            Using wc As New WebClient()
                wc.Headers(HttpRequestHeader.ContentType) = "application/json"
                Return wc.UploadString(My.Resources.TWLS_URL_License_Report & Uri.EscapeDataString(licenseKey), New Web.Script.Serialization.JavaScriptSerializer().Serialize(report))
            End Using
        Catch ex As Exception
            Logevent("PostNumberOfLicensesUsed: " & ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>Reports an error of the plug-in: to the host's log and the plug-in's own.</summary>
    Public Sub PhoneErrorHome(host As IControlCenter, where As String, message As String)
        Logevent("Error in " & where & ": " & message)
        Try
            If host IsNot Nothing Then host.LogMessage("ThirdWall error in " & where & ": " & message)
        Catch ex As Exception
        End Try
    End Sub
End Class
