Imports System.Management
Imports System.Reflection
Imports LabTech.Interfaces

''' <summary>
''' The client tab: the client's authorised USB pens for USB Wall (list, capture a pen, remove),
''' and AppData EXE discovery with the client's exceptions. Without a client (ID 0) it serves
''' TWInstaller as the password cipher.
''' </summary>
Partial Public Class ucClientScreen
    Private components As System.ComponentModel.IContainer
    Private objHost As IControlCenter
    Private mClientID As Integer
    Private cryptScreen As ucLocationScreen

    Public Sub New(ByVal ClientID As Integer, ByRef host As IControlCenter)
        objHost = host
        mClientID = ClientID
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then components.Dispose()
                If cryptScreen IsNot Nothing Then cryptScreen.Dispose()
                If m_MediaConnectWatcher IsNot Nothing Then m_MediaConnectWatcher.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>The location screen's cipher (TW_Encrypt / TW_Decrypt), without showing it.</summary>
    Private Function Cipher(ByVal useFips As Boolean) As ucLocationScreen
        If cryptScreen Is Nothing Then cryptScreen = New ucLocationScreen(objHost, 0)
        cryptScreen.UsingFips = useFips
        If useFips AndAlso cryptScreen.KeyI = String.Empty Then cryptScreen.KeyI = objHost.GetSQL("SELECT SiteKeyI FROM plugin_tw_properties;")
        Return cryptScreen
    End Function

    ''' <summary>Decrypts a stored value: legacy is the older cipher, else the FIPS one with SiteKeyI.</summary>
    Public Function TW_Decrypt(ByVal input As String, ByVal legacy As Boolean) As String
        Return Cipher(Not legacy).TW_Decrypt(input)
    End Function

    ''' <summary>Encrypts a value: key "I" is the FIPS cipher with SiteKeyI, any other the legacy one.</summary>
    Public Function TW_Encrypt(ByVal input As String, ByVal key As String) As String
        Return Cipher(key = "I").TW_Encrypt(input)
    End Function

    ''' <summary>Sends every location of the client its configuration again (locations may have moved between clients).</summary>
    Public Sub UpdateLocationConfigs()
        Try
            Using ds As DataSet = objHost.GetDataSet("SELECT LocationID FROM locations WHERE ClientID = " & mClientID & ";")
                If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return
                For Each row As DataRow In ds.Tables(0).Rows
                    Cipher(False).UpdateComputerConfigs(row("LocationID").ToString())
                Next
            End Using
            MadeChange = False
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
End Class
