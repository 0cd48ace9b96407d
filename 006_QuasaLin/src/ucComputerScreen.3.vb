' Sets up the computer screen when it loads. It works out the licence type and subscription
' status, first from the globals, then from the database, and otherwise falls back to
' "free"/"trial". It limits or disables buttons to match, and checks the console user's class
' membership with SQL queries. It then loads policy dates, exception dates and timed exceptions
' and applies them to the screen. mComputerID, mLocationID, consoleUser, LocationConfig and
' ComputerConfigDates are shared across the methods. Order matters: the two date loaders must fill
' their strings before updateComputerScreen reads them, and mLocationID and consoleUser must be
' set before WriteTwActionLog builds its insert. Every method here catches its own exceptions,
' logs them and reports them through PhoneErrorHome without rethrowing, so a failure leaves the
' screen partly loaded.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Xml
Imports LabTech.Interfaces

Partial Public Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

#Region "Reporting"
    Private Sub ucComputerScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' If this check fails, nothing below runs, so every button keeps its designer state.
            If Not CheckTWVersionsAreAligned() Then Exit Sub
            ' The licensing globals are filled only when one of them is empty, so values already
            ' set, for example by an earlier load, are not read from the database again.
            If Globals.MyProductSubscriptionStatus = String.Empty OrElse Globals.MyProductType = String.Empty Then
                If SerialKeyHelpers.WasLicenseUpdatedWithinGracePeriod(objHost) Then
                    Globals.MyProductType = SerialKeyHelpers.GetTwProductTypeFromDb(objHost)
                    Globals.MyProductSubscriptionStatus = SerialKeyHelpers.GetTwSubscriptionStatusFromDb(objHost)
                Else
                    ' With this fallback, "free" falls into Case Else below and sets
                    ' ButtonRestricted, while "trial" leaves the emergency buttons enabled.
                    Globals.MyProductType = "free"
                    Globals.MyProductSubscriptionStatus = "trial"
                End If
            End If


            ' LCase makes both Select statements case-insensitive, but the upgrade checks further
            ' down compare "gold", "trial", "suspended" and "revoked" with exact case.
            Select Case LCase(Globals.MyProductType)
                Case "virgin"
                    ' The flag is set before the dialog opens, so the nested Load call below exits
                    ' this Select instead of prompting again if the type is still "virgin". When
                    ' that nested call returns, this call also carries on through the rest of the
                    ' method.
                    If OncePromptedForLicense = True Then Exit Select
                    OncePromptedForLicense = True
                    Dim mvNewLocationLicensingPopout As New LocationLicensingPopout(objHost, Nothing)
                    mvNewLocationLicensingPopout.StartPosition = FormStartPosition.CenterParent
                    mvNewLocationLicensingPopout.ShowDialog()
                    ucComputerScreen_Load(sender, e)
                ' A gold product leaves ButtonRestricted as it already was.
                Case "gold"

                Case Else
                    ButtonRestricted = True
            End Select

            ' Only "full" and "trial" keep the four emergency buttons enabled; "suspended",
            ' "revoked" and any other value, including an empty one, disable them.
            Select Case LCase(Globals.MyProductSubscriptionStatus)
                Case "full"
                Case "trial"
                Case "suspended"
                    DisableEmergencyButtons()
                Case "revoked"
                    DisableEmergencyButtons()
                Case Else
                    DisableEmergencyButtons()
            End Select

            Me.AutoScroll = True
            ' The minimum scroll size is taken from the content's preferred size, so scrollbars
            ' appear whenever the control is shown smaller than its content.
            Me.AutoScrollMinSize = Me.GetPreferredSize(New Drawing.Size(1, 1))
            ' This name drives the three class checks below and is recorded as the user in every
            ' action log row.
            consoleUser = objHost.GetUser(0).Name
            If Not String.IsNullOrEmpty(consoleUser) Then
                ''''''''''''''''''''''''
                'Check Security Groups'
                ''''''''''''''''''''''''
                'Boolean checks determine if specific buttons can be activated based on user permission
                Dim safeUser As String = consoleUser.Replace("\", "\\").Replace("'", "''")
                ' FIND_IN_SET reads clientid as a comma-separated list of class IDs. If clientid
                ' is "3,7,12" and the admin class ID is 7, it returns position 2, which is above
                ' 0, so the user's name comes back.
                Dim tmpStr As String = "SELECT NAME FROM users WHERE NAME = '{0}' AND FIND_IN_SET((SELECT ClassID FROM userclasses WHERE NAME = 'Third Wall Admin'), clientid) > 0;".Replace("{0}", safeUser)
                ' A query that returns a different value or nothing leaves the flag unchanged;
                ' these flags are only ever set True here.
                If objHost.GetSQL(String.Format(tmpStr)) = consoleUser Then
                    IsRunningAsThirdWallAdmin = True
                    Logevent("User ThirdWallAdmin = True")
                End If
                ' Same membership test as above, run against the restricted user class.
                tmpStr = "SELECT NAME FROM users WHERE NAME = '{0}' AND FIND_IN_SET((SELECT ClassID FROM userclasses WHERE NAME = 'Third Wall Restricted'), clientid) > 0;".Replace("{0}", safeUser)
                If objHost.GetSQL(String.Format(tmpStr)) = consoleUser Then
                    IsRunningAsThirdWallRestricted = True
                    Logevent("User ThirdWallRestricted = True")
                End If
                ' Same membership test again, for the class that may see the stored passwords.
                tmpStr = "SELECT NAME FROM users WHERE NAME = '{0}' AND FIND_IN_SET((SELECT ClassID FROM userclasses WHERE NAME = 'Third Wall TWAPS Passwords'), clientid) > 0;".Replace("{0}", safeUser)
                If objHost.GetSQL(String.Format(tmpStr)) = consoleUser Then
                    IsRunningTwapsPwAccess = True
                    Logevent("User Twaps PW Access = True")
                End If
            Else
                ' Without a console user name, all three permission flags keep whatever values
                ' they already had.
                Logevent("Curent user groups could not be affirmed.  Limited access will result.")
            End If


            ' If this lookup returns a non-numeric value, CInt throws and the Catch skips
            ' everything after it, including all policy loading.
            mLocationID = CInt(objHost.GetSQL("SELECT LocationID FROM computers WHERE ComputerID = " & mComputerID))

            Logevent("IsRunningAsThirdWallAdmin: " & IsRunningAsThirdWallAdmin.ToString())
            'Check for server and add a check to see if twaps is usable
            Dim sql As String = "SELECT OS FROM computers WHERE ComputerID = " & mComputerID & ";"
            ' A case-insensitive match on "server" anywhere in the OS name marks the machine as a
            ' server, which stops the workstation-only visibility changes near the end of this
            ' method.
            If objHost.GetSQL(sql.ToString()).ToLower.Contains("server") Then
                IsServer = True
                Logevent("Server detected")
            End If
            ' These three loaders must run before updateComputerScreen. Timed exceptions are
            ' applied here, and exception dates for the same policy IDs are applied afterwards.
            getPolicyAppliedDates() ' Get a list of applied policies
            getPolicyExceptionDates() ' Get a list of exceptions to applied policies
            getTempExcepts() ' Get a list of temp excepts

            updateComputerScreen() 'update the status of the applied policies

            GetButtonState(0)

            ' A non-gold product on trial hides the upgrade image.
            If Not Globals.MyProductType = "gold" AndAlso Globals.MyProductSubscriptionStatus = "trial" Then
                PbUpgrade.Visible = False
            End If
            ' For example, a non-gold, suspended admin fails both tests and still sees the image,
            ' while a non-gold, full admin has it hidden.
            If Not Globals.MyProductType = "gold" AndAlso IsRunningAsThirdWallAdmin Then
                If Not Globals.MyProductSubscriptionStatus = "suspended" AndAlso Not Globals.MyProductSubscriptionStatus = "revoked" Then
                    PbUpgrade.Visible = False
                End If
            End If

            'Added to accommodate an Annihilate bug after our layout update
            'Note: its not really resolved, we just got rid of the frame borders
            btnIsolate.FlatStyle = FlatStyle.Flat
            ' The same flat, borderless styling is repeated for each of the five action buttons.
            btnIsolate.FlatAppearance.BorderSize = 0
            btnIsolate.FlatAppearance.BorderColor = Color.White
            btnIsolate.FlatAppearance.CheckedBackColor = Color.White
            btnIsolate.FlatAppearance.MouseDownBackColor = Color.White
            btnIsolate.FlatAppearance.MouseOverBackColor = Color.White
            ' The hover colour ends up Transparent, because this assignment replaces the White set
            ' on the line above.
            btnIsolate.FlatAppearance.MouseOverBackColor = Color.Transparent

            btnLockout.FlatStyle = FlatStyle.Flat
            btnLockout.FlatAppearance.BorderSize = 0
            btnLockout.FlatAppearance.BorderColor = Color.White
            btnLockout.FlatAppearance.CheckedBackColor = Color.White
            btnLockout.FlatAppearance.MouseDownBackColor = Color.White
            btnLockout.FlatAppearance.MouseOverBackColor = Color.White
            btnLockout.FlatAppearance.MouseOverBackColor = Color.Transparent

            btnScreensaver.FlatStyle = FlatStyle.Flat
            btnScreensaver.FlatAppearance.BorderSize = 0
            btnScreensaver.FlatAppearance.BorderColor = Color.White
            btnScreensaver.FlatAppearance.CheckedBackColor = Color.White
            btnScreensaver.FlatAppearance.MouseDownBackColor = Color.White
            btnScreensaver.FlatAppearance.MouseOverBackColor = Color.White
            btnScreensaver.FlatAppearance.MouseOverBackColor = Color.Transparent

            btnAnnihilate.FlatStyle = FlatStyle.Flat
            btnAnnihilate.FlatAppearance.BorderSize = 0
            btnAnnihilate.FlatAppearance.BorderColor = Color.White
            btnAnnihilate.FlatAppearance.CheckedBackColor = Color.White
            btnAnnihilate.FlatAppearance.MouseDownBackColor = Color.White
            btnAnnihilate.FlatAppearance.MouseOverBackColor = Color.White
            btnAnnihilate.FlatAppearance.MouseOverBackColor = Color.Transparent

            ' btnAppDataScan gets the same styling but is not among the buttons that
            ' DisableEmergencyButtons turns off.
            btnAppDataScan.FlatStyle = FlatStyle.Flat
            btnAppDataScan.FlatAppearance.BorderSize = 0
            btnAppDataScan.FlatAppearance.BorderColor = Color.White
            btnAppDataScan.FlatAppearance.CheckedBackColor = Color.White
            btnAppDataScan.FlatAppearance.MouseDownBackColor = Color.White
            btnAppDataScan.FlatAppearance.MouseOverBackColor = Color.White
            btnAppDataScan.FlatAppearance.MouseOverBackColor = Color.Transparent

            ' On workstations, the five password-tool controls follow UsingTwaps; on servers their
            ' visibility is left as it already was.
            If Not IsServer Then
                Label14.Visible = UsingTwaps
                Panel14.Visible = UsingTwaps
                btnGetTwaps.Visible = UsingTwaps
                btnResetPass.Visible = UsingTwaps
                TwapsDisplay.Visible = UsingTwaps
            End If

            ' This runs last, so the log row carries the resolved user and location.
            WriteTwActionLog("Computer screen loaded.")

        Catch ex As Exception
            ' Shared error pattern: log the method name and base exception, then report the
            ' message through PhoneErrorHome; the exception is not rethrown.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
            Dim weberror As New SerialKeyHelpers
            weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub WriteTwActionLog(ByVal strActionTaken As String)
        Try
            ' VALUES is positional, so the order here must match the table's columns. The first
            ' and last columns receive NULL and the location ID goes in unquoted.
            Dim InsertStatementSQL As String = "INSERT INTO plugin_tw_actionlogs VALUES (NULL, '[REPLACE1]', '[REPLACE2]', '[REPLACE3]'," & mLocationID & ", '[REPLACE4]', NULL);"
            ' This initial value is always overwritten, with either the console user or
            ' "-unknown-".
            Dim rUsername As String = "Unknown"
            If Not String.IsNullOrEmpty(consoleUser) Then
                rUsername = consoleUser
            Else
                rUsername = "-unknown-"
            End If

            ' Local time in 24-hour format with slashes, inserted as a quoted string.
            Dim rDateTime As String = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")
            Dim rComputerID As String = mComputerID.ToString

            ' Backslashes and single quotes are doubled so that the user name and action text stay
            ' inside their MySQL string literals; a null action becomes an empty string.
            InsertStatementSQL = InsertStatementSQL.Replace("[REPLACE1]", rUsername.Replace("\", "\\").Replace("'", "''"))
            InsertStatementSQL = InsertStatementSQL.Replace("[REPLACE2]", rDateTime)
            InsertStatementSQL = InsertStatementSQL.Replace("[REPLACE3]", If(strActionTaken, "").Replace("\", "\\").Replace("'", "''"))
            InsertStatementSQL = InsertStatementSQL.Replace("[REPLACE4]", rComputerID)

            ' The complete statement, including the user name and action text, is written to the
            ' event log before it runs.
            Logevent("WriteTwActionLog InsertStatementSQL: " & InsertStatementSQL.ToString())

            objHost.SetSQL(InsertStatementSQL)

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
            Dim weberror As New SerialKeyHelpers
            weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only these four buttons are disabled; the scan and password controls are left as they are.
    ''' </summary>
    Private Sub DisableEmergencyButtons()
        Try
            btnAnnihilate.Enabled = False
            btnIsolate.Enabled = False
            btnScreensaver.Enabled = False
            btnLockout.Enabled = False
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
            Dim weberror As New SerialKeyHelpers
            weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    Private Sub getPolicyAppliedDates()
        Try
            Dim sb As String = ""
            ' If the result set has no tables, DS.Tables(0) throws and LocationConfig keeps its
            ' previous value.
            Using DS As Data.DataSet = objHost.GetDataSet(String.Format("CALL TW_GetDateValuesComp(" & mComputerID & ");"))
                If DS IsNot Nothing AndAlso DS.Tables(0).Rows.Count > 0 Then
                    sb = DS.GetXml()
                End If
            End Using
            ' The whole DataSet is stored as XML, or as an empty string when no rows come back,
            ' which updateComputerScreen logs and skips.
            LocationConfig = sb
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
            Dim weberror As New SerialKeyHelpers
            weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    Private Sub getPolicyExceptionDates()
        Try
            Dim sb As String = ""

            ' Unlike the applied-dates procedure, this one takes NULL as its first argument and
            ' the computer ID as its second.
            Using DS As Data.DataSet = objHost.GetDataSet(String.Format("CALL TW_GetDateValues(NULL, " & mComputerID & ");"))
                If DS IsNot Nothing AndAlso DS.Tables(0).Rows.Count > 0 Then
                    sb = DS.GetXml()
                End If
            End Using
            ' Read later by updateComputerScreen's exception pass.
            ComputerConfigDates = sb
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
            Dim weberror As New SerialKeyHelpers
            weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    Private Sub getTempExcepts()
        Try
            ' In LIKE, the underscore matches any single character, so this prefix is a little
            ' looser than it looks. Events for every computer are listed, and
            ' GetTempExceptionIdFromScript filters out other computers.
            Dim sql As String = "SHOW EVENTS FROM labtech LIKE 'TW_TIMED_COMPUTER_%';"
            ''''''''''''''''''''''''''''''
            ' Get a list of event names '
            ''''''''''''''''''''''''''''''
            Dim EventNamesResponse As String = String.Empty
            Using DS As Data.DataSet = objHost.GetDataSet(String.Format(sql))
                If DS IsNot Nothing AndAlso DS.Tables(0).Rows.Count > 0 Then
                    EventNamesResponse = DS.GetXml()
                End If
            End Using
            ' No matching events means no timed exceptions, so the method returns before any XML
            ' is parsed.
            If String.IsNullOrEmpty(EventNamesResponse) Then Exit Sub
            Logevent("EventNamesResponse: " & EventNamesResponse.ToString)

            Dim NewSqlDs As New XmlDocument
            NewSqlDs.LoadXml(EventNamesResponse)
            Dim mgr As New XmlNamespaceManager(NewSqlDs.NameTable)
            ' GetXml wraps the rows as NewDataSet/Table elements; the namespace manager adds no
            ' prefixes.
            Dim DtRows As XmlNodeList = NewSqlDs.SelectNodes("/NewDataSet/Table", mgr)

            For Each dr As XmlElement In DtRows
                If Not dr.InnerText = "" Then
                    Dim cols As XmlNodeList = dr.ChildNodes
                    For Each c In cols
                        ' SHOW EVENTS returns the event name in the Name column.
                        If c.Name.ToString = "Name" Then

                            Dim ScriptStr As String = GetScriptFromEventName(c.innertext.ToString)
                            Dim ExceptionID As Integer = GetTempExceptionIdFromScript(ScriptStr)
                            If Not ExceptionID = 0 Then
                                ' The exception is stamped with today's date, not the event's own
                                ' schedule.
                                assignDbTimeToExceptionObject(ExceptionID, DateTime.Now.ToString("MM/dd/yyyy"))
                            End If
                        End If
                    Next

                End If
            Next

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
            Dim weberror As New SerialKeyHelpers
            weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Function GetScriptFromEventName(ByVal strEventName As String) As String
        Dim retStr As String = String.Empty
        Try
            ' Backticks inside the name are doubled so that the identifier quoting holds.
            Dim sql = "SHOW CREATE EVENT `" & strEventName.ToString.Replace("`", "``") & "`;"
            Dim EventNamesResponse As String = String.Empty
            Using DS As Data.DataSet = objHost.GetDataSet(String.Format(sql))
                If DS IsNot Nothing AndAlso DS.Tables(0).Rows.Count > 0 Then
                    EventNamesResponse = DS.GetXml()
                End If
            End Using
            Dim NewSqlDs As New XmlDocument
            ' An empty response makes LoadXml throw, and the Catch then returns the empty string.
            NewSqlDs.LoadXml(EventNamesResponse)
            Dim mgr As New XmlNamespaceManager(NewSqlDs.NameTable)
            Dim DtRows As XmlNodeList = NewSqlDs.SelectNodes("/NewDataSet/Table", mgr)

            For Each dr As XmlElement In DtRows
                If Not dr.InnerText = "" Then
                    Dim cols As XmlNodeList = dr.ChildNodes
                    For Each c In cols
                        ' The "Create Event" column is serialised as Create_x0020_Event, because
                        ' XML encodes the space. If several rows come back, the last one wins.
                        If c.Name.ToString = "Create_x0020_Event" Then
                            retStr = c.innertext.ToString

                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
            Dim weberror As New SerialKeyHelpers
            weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
        Return retStr
    End Function

    Public Function GetTempExceptionIdFromScript(ByVal strScript As String) As Integer
        Dim retInt As Integer = 0
        If String.IsNullOrEmpty(strScript) Then
            Return 0
        Else
            Try
                ' The event body is expected to contain "ComputerId = 42 AND PolicyIndex = 5);".
                ' That splits into "42" and "5);…", and the second split gives "5". Split here is
                ' case-sensitive, and a missing marker raises an index error that is caught,
                ' leaving 0.
                Dim strArr = Split(Split(strScript, "ComputerId = ")(1), " AND PolicyIndex = ")
                Dim deeperSplit = Split(strArr(1), ");")

                ' Events that belong to another computer return 0, which getTempExcepts ignores.
                If strArr(0) = mComputerID.ToString Then
                    retInt = CInt(deeperSplit(0))
                    Logevent("Found temp exception on policy " & deeperSplit(0).ToString)
                End If

            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
                Dim weberror As New SerialKeyHelpers
                weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            End Try
            ' A return of 0 means no exception was found for this computer, so callers must not
            ' use 0 as a policy index.
            Return retInt
        End If
    End Function

    Private Sub updateComputerScreen()
        Try
            'Find Policies active for the computer
            If Not String.IsNullOrEmpty(LocationConfig) Then
                Dim xmldoc As New XmlDocument
                xmldoc.LoadXml(LocationConfig)
                Dim xmlnodelist As XmlNodeList
                ' Each Table element must have EventTarget and EventDate children. A missing child
                ' throws, which skips the rows after it and the whole exception pass.
                xmlnodelist = xmldoc.GetElementsByTagName("Table")

                For Each xmlnode As XmlElement In xmlnodelist
                    ' EventTarget is parsed as the policy's integer ID; EventDate is passed on as
                    ' its raw text.
                    assignDbTimeToPolicyObject(CInt(xmlnode("EventTarget").InnerText), xmlnode("EventDate").InnerText)
                Next
            Else
                Logevent("updateComputerScreen received null LocationConfig")
            End If

            'Return date values for the exceptions against each policy
            If Not String.IsNullOrEmpty(ComputerConfigDates) Then
                Dim xmldoc As New XmlDocument
                Dim xmlnodelist As XmlNodeList
                xmldoc.LoadXml(ComputerConfigDates)
                xmlnodelist = xmldoc.GetElementsByTagName("Table")
                For Each xmlnode As XmlElement In xmlnodelist
                    ' This runs after getTempExcepts, so a date from this pass is applied second
                    ' for any policy that has both.
                    assignDbTimeToExceptionObject(CInt(xmlnode("EventTarget").InnerText), xmlnode("EventDate").InnerText)
                Next
            Else
                Logevent("updateComputerScreen received null ComputerConfigDate")
            End If

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
            Dim weberror As New SerialKeyHelpers
            weberror.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

#End Region

End Class
