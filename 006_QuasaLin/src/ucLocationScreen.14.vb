' Builds an HTML status report of the policy controls on this screen and shows it, records whether
' an alternate admin name is stored, and turns the "Restrict Local Admin Tools" settings into
' per-tool colour states. buildAdminReport writes a styled header, then appends two-column rows
' through reportCommands.fWriteReportLine. Each row's state comes from getPolicyState or
' getRlatState, and both are passed the same request type, which preview mode changes from 1 to 2.
' getRlatState reads PolicyControl7's flag strings one character per tool. Each method logs any
' exception and reports it through PhoneErrorHome instead of rethrowing it.
Imports System.Data.SqlClient

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports ComputerPolicyControl

Partial Public Class ucLocationScreen
    Inherits UserControl

    Sub buildAdminReport()
        ' The start marker is written only when writeErrorLogs is on, but the exception log in the
        ' Catch block is always written.
        If writeErrorLogs = True Then Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " STARTING")
        Try
            ' Clearing first means a repeated call starts from an empty report and does not append
            ' to the previous one.
            myHTMLReport = String.Empty
            ' The header defines the CSS classes and opens a 1020-pixel table; every row appended
            ' below lands inside this table.
            myHTMLReport = "<HTML>" & vbCrLf &
                "<TITLE>Third Wall Location Report</TITLE>" & vbCrLf &
                "<HEAD>" & vbCrLf &
                "<BODY>" & vbCrLf &
                "<style type=""text/css"">" & vbCrLf &
                "<!--" & vbCrLf &
                ".head {font-family:  Arial, Helvetica, sans-serif; font-size: 12px; font-weight: bold; color:#ffffff}" & vbCrLf &
                ".category {font-family:  Arial, Helvetica, sans-serif; font-size: 12px; font-weight: bold;}" & vbCrLf &
                ".rlat {font-family:  Arial, Helvetica, sans-serif; font-size: 12px; font-weight: bold; align=center}" & vbCrLf &
                ".result {font-family:  Arial, Helvetica, sans-serif; font-size: 12px;}" & vbCrLf &
                "a {color: '#000066'; text-decoration:none;}" & vbCrLf &
                "a:hover {text-decoration:underline}" & vbCrLf &
                "td {WORD-BREAK:BREAK-ALL}" & vbCrLf &
                "body {border: 10px dashed #FFFFFF}" & vbCrLf &
                "-->" & vbCrLf &
                "</style>" & vbCrLf &
                "</HEAD>" & vbCrLf &
                "<body>" & vbCrLf &
                vbTab & "<TABLE width=1020 BORDER=0 CELLSPACING=1 CELLPADDING=2>" & vbCrLf
            ' This is the request type passed to every getPolicyState and getRlatState call below.
            ' It is 1 for the normal report and 2 in preview mode, where getRlatState compares the
            ' checkbox selections against the applied flags instead of showing only the applied
            ' flags.
            Dim NoVariable As Integer = 1
            If ProfilePreviewMode = True Then
                NoVariable = 2
                ' The preview header replaces the normal one built above and differs from it only
                ' in the body border colour (#A7DADC instead of white), so a preview report can be
                ' told apart at a glance.
                myHTMLReport = String.Empty
                myHTMLReport = "<HTML>" & vbCrLf &
                    "<TITLE>Third Wall Location Report</TITLE>" & vbCrLf &
                    "<HEAD>" & vbCrLf &
                    "<BODY>" & vbCrLf &
                    "<style type=""text/css"">" & vbCrLf &
                    "<!--" & vbCrLf &
                    ".head {font-family:  Arial, Helvetica, sans-serif; font-size: 12px; font-weight: bold; color:#ffffff}" & vbCrLf &
                    ".category {font-family:  Arial, Helvetica, sans-serif; font-size: 12px; font-weight: bold;}" & vbCrLf &
                    ".rlat {font-family:  Arial, Helvetica, sans-serif; font-size: 12px; font-weight: bold; align=center}" & vbCrLf &
                    ".result {font-family:  Arial, Helvetica, sans-serif; font-size: 12px;}" & vbCrLf &
                    "a {color: '#000066'; text-decoration:none;}" & vbCrLf &
                    "a:hover {text-decoration:underline}" & vbCrLf &
                    "td {WORD-BREAK:BREAK-ALL}" & vbCrLf &
                    "body {border: 10px dashed #A7DADC}" & vbCrLf &
                    "-->" & vbCrLf &
                    "</style>" & vbCrLf &
                    "</HEAD>" & vbCrLf &
                    "<body>" & vbCrLf &
                    vbTab & "<TABLE width=1020 BORDER=0 CELLSPACING=1 CELLPADDING=2>" & vbCrLf
            End If
            ' Each call passes a left group and a right group of four values: row kind, label,
            ' date and state. Kind 0 rows get only a title, used for section headings. Kind 1 rows
            ' get a title, the control's PolicyDateOnDB and its computed state.
            myHTMLReport &= reportCommands.fWriteReportLine(0, "Local Built-In Account Management", "", "", 0, "Data I/O Security", "", "")
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Rename Local Administrator Account*", PolicyControl1.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl1), 1, "Disable Write to Optical Media*", PolicyControl21.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl21))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Set Local Administrator Password*", PolicyControl2.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl2), 1, "Disable Read/Write to Optical Media*", PolicyControl22.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl22))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Enable TWAPS*", PolicyControl55.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl55), 1, "Enable USB Watch", PolicyControl54.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl54))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disable Local Administrator Account*", PolicyControl3.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl3), 1, "Enable USB Wall", PolicyControl52.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl52))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disable Local Guest Account", PolicyControl47.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl47), 1, "Disable Write to USB Storage Devices*", PolicyControl23.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl23))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disallow Microsoft Accounts", PolicyControl20.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl20), 1, "Disable Read/Write to USB Storage Devices*", PolicyControl24.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl24))
            ' The two columns are filled independently, so a left heading can share a row with a
            ' right-hand policy; adding or moving a policy on one side changes which entries pair
            ' up on every later row.
            myHTMLReport &= reportCommands.fWriteReportLine(0, "Local User Account Management", "", "", 1, "Disable Common Cloud Storage*", PolicyControl25.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl25))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Set Minimum Local Password Length*", PolicyControl4.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl4), 1, "Schedule Secure Free-Space Delete", PolicyControl26.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl26))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Set Maximum Local Password Age*", PolicyControl5.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl5), 0, "Application Security", "", "")
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Enforce Local Password Complexity*", PolicyControl48.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl48), 1, "Uninstall Blacklisted Applications*", PolicyControl27.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl27))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Enforce Password Protected Screensaver", PolicyControl6.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl6), 1, "Prevent Public Webmail Access*", PolicyControl29.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl29))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Restrict Local Admin Tools*", PolicyControl7.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl7), 1, "Prevent Social Media Access*", PolicyControl30.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl30))
            ' Kind 2 rows put two tools in one row: the two labels go in the label and date slots,
            ' and the state slot holds both getRlatState colours joined by "|". The left tools use
            ' positions 1–4 and the right tools 5–8 of PolicyControl7's flag string, e.g. Registry
            ' Editor is 1 and Management Console is 5.
            myHTMLReport &= reportCommands.fWriteReportLine(2, "Registry Editor", "Management Console", getRlatState(NoVariable, 1, 1) & "|" & getRlatState(NoVariable, 5, 1), 1, "Disable Windows Store*", PolicyControl17.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl17))
            myHTMLReport &= reportCommands.fWriteReportLine(2, "WinRun", "Run as Admin", getRlatState(NoVariable, 2, 1) & "|" & getRlatState(NoVariable, 6, 1), 1, "Disable Google Play*", PolicyControl18.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl18))
            myHTMLReport &= reportCommands.fWriteReportLine(2, "Command Prompt", "Task Manager", getRlatState(NoVariable, 3, 1) & "|" & getRlatState(NoVariable, 7, 1), 1, "Disable Apple App Store*", PolicyControl19.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl19))
            myHTMLReport &= reportCommands.fWriteReportLine(2, "Powershell Prompt", "Control Panel", getRlatState(NoVariable, 4, 1) & "|" & getRlatState(NoVariable, 8, 1), 1, "Disable Office Macros from Internet*", PolicyControl49.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl49))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Enforce User Account Control Settings*", PolicyControl8.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl8), 1, "Disable OLE in Office Documents*", PolicyControl50.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl50))
            ' A left-column policy row shares this row with the right column's "Protocol Security"
            ' heading, so the heading appears beside a policy rather than on its own line.
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disallow running '*setup*.exe' & '*install*.exe'*", PolicyControl9.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl9), 0, "Protocol Security", "", "")
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disable Windows Installer*", PolicyControl10.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl10), 1, "Enable Windows Firewall - Workstation*", PolicyControl31.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl31))
            myHTMLReport &= reportCommands.fWriteReportLine(0, "OS Security", "", "", 1, "Enable Windows Firewall - Server", PolicyControl11.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl11))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disable Windows 10 Keylogger*", PolicyControl13.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl13), 1, "Disable Local LM Hash Storage", PolicyControl32.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl32))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Enable Logon Message", PolicyControl37.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl37), 1, "Audit All NTLM Traffic", PolicyControl33.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl33))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Enable SmartScreen", PolicyControl14.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl14), 1, "Disable LM NTLM v1", PolicyControl34.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl34))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disable UPnP", PolicyControl15.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl15), 1, "Disable NetBIOS", PolicyControl35.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl35))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disable Autorun (AutoPlay)", PolicyControl16.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl16), 1, "Disable IPv6", PolicyControl36.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl36))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disable Exe Running from %AppData%*", PolicyControl46.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl46), 1, "Disable IGMP", PolicyControl38.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl38))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Disable Terminal Server Services", PolicyControl53.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl53), 1, "Disable SMB v1", PolicyControl39.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl39))
            ' Here the right column opens a new section while the left column still lists OS
            ' Security policies.
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Clear Windows Pagefile on Reboot", PolicyControl12.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl12), 0, "Security Monitoring & Logging", "", "")
            myHTMLReport &= reportCommands.fWriteReportLine(1, "Enable Windows Registry Backup", PolicyControl28.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl28), 1, "Log All Logon and Logoff Events", PolicyControl40.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl40))
            ' Empty label and date with oWhite as the state fill the left cell so the right-hand
            ' column keeps its place after the left list has ended.
            myHTMLReport &= reportCommands.fWriteReportLine(1, "", "", oWhite, 1, "Enable User Logon Reporting", PolicyControl51.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl51))
            myHTMLReport &= reportCommands.fWriteReportLine(0, "Legend", "", "", 1, "Enhance Security Event Logging", PolicyControl41.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl41))
            ' Kinds 3, 4 and 5, passed Nothing for their left values, are the rows that sit under
            ' the "Legend" heading.
            myHTMLReport &= reportCommands.fWriteReportLine(3, Nothing, Nothing, Nothing, 1, "Monitor Event Log Clearing", PolicyControl42.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl42))
            myHTMLReport &= reportCommands.fWriteReportLine(4, Nothing, Nothing, Nothing, 1, "Alert On Excessive Logon Failures", PolicyControl44.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl44))
            myHTMLReport &= reportCommands.fWriteReportLine(5, Nothing, Nothing, Nothing, 1, "Monitor for Ransomware", PolicyControl45.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl45))
            myHTMLReport &= reportCommands.fWriteReportLine(1, "", "", oWhite, 1, "Alert on Unencrypted Disk", PolicyControl43.PolicyDateOnDB, getPolicyState(NoVariable, PolicyControl43))
            ' The right cell is the filler here; the left column starts its final "AV Scan
            ' Override" heading.
            myHTMLReport &= reportCommands.fWriteReportLine(0, "AV Scan Override", "", "", 1, "", "", oWhite)
            myHTMLReport &= reportCommands.fWriteReportLine(1, "", "", oWhite, 0, "ThirdWall Profile Controls", "", "")
            ' closeLogFile's text is appended after every row, so any new row must be added above
            ' this line.
            myHTMLReport &= reportCommands.closeLogFile()

            ' The report is displayed only when every step succeeded; an exception jumps past this
            ' call, leaving myHTMLReport partly built and nothing shown.
            DisplayHtml(myHTMLReport)
        Catch ex As Exception
            ' Failures are logged and reported through PhoneErrorHome, then swallowed, so callers
            ' get no sign that the report was not shown.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim myError As New SerialKeyHelpers
            myError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets AltAdminNameFound from the AltName column of plugin_tw_properties; the flag is left
    ''' unchanged if the query throws.
    ''' </summary>
    Sub PrepAltAdminNameDisplay()
        Try
            Logevent("Checking for alt-admin name")
            Dim sql As String = "SELECT AltName FROM plugin_tw_properties;"
            Dim save As String = ""
            save = objHost.GetSQL(sql)
            ' "-9999" from GetSQL is treated the same as an empty result, so either one means no
            ' alternate name is stored.
            If save = "-9999" OrElse String.IsNullOrEmpty(save) Then
                AltAdminNameFound = False
            Else
                AltAdminNameFound = True
                ' Only the found case is logged; the not-found path sets the flag silently.
                Logevent("AltAdminNameFound: " & AltAdminNameFound.ToString)
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim myError As New SerialKeyHelpers
            myError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a colour for one restricted admin tool, where RlatId is the tool's 1-based position
    ''' in PolicyControl7's flag strings. Request type 1 reflects the applied flags only, request
    ''' type 2 compares them with the checkbox selections, and any other request type returns
    ''' oYellow.
    ''' </summary>
    Function getRlatState(requestType As Integer, RlatId As Integer, colorCode As Integer) As String
        Try
            Dim myResult As String = oYellow
            If requestType = 1 Then
                'usually populating the RlatScreen
                Dim myExtraData As String = PolicyControl7.PolicyExtraData1
                ' In VB a string compared with Nothing also matches "", so a missing, empty or "0"
                ' value is read as all eight tools off.
                If myExtraData = Nothing Or myExtraData = "0" Then
                    myExtraData = "00000000"
                End If
                ' Mid is 1-based: with "10100000", RlatId 3 gives "1" and RlatId 2 gives "0". If
                ' RlatId is past the end of the string, Mid returns "", which is not "0", so that
                ' tool falls to the enabled branch.
                Dim myState As String = Mid(myExtraData, RlatId, 1)
                If myState = "0" Then
                    myResult = oYellow
                Else
                    ' Misalignment only changes enabled tools: an enabled flag shows orange
                    ' instead of green, while a "0" flag stays yellow either way.
                    If PolicyControl7.PolicyMisaligned = True Then
                        myResult = oOrange
                    Else
                        myResult = oGreen
                    End If
                End If
            ElseIf requestType = 2 Then
                'determines if action is required
                Dim myExtraData As String = PolicyControl7.PolicyExtraData1
                If myExtraData = Nothing Or myExtraData = "0" Then
                    myExtraData = "00000000"
                End If
                Dim myState As String = Mid(myExtraData, RlatId, 1)
                ' associatedText1 holds the checkbox selections in the same positions as the
                ' applied flags. Checked and applied gives green, checked but not applied gives
                ' blue, unchecked and "0" gives yellow, and unchecked with any other flag gives
                ' green.
                Dim myChecked As String = Mid(PolicyControl7.associatedText1, RlatId, 1)
                If myChecked = "1" Then
                    'box was checked, let's account for it
                    If myState = "1" Then
                        myResult = oGreen
                    Else
                        myResult = oBlue
                    End If
                ElseIf myChecked = "0" Then
                    'box was NOT checked, let's account for it
                    If myState = "0" Then
                        myResult = oYellow
                    Else
                        myResult = oGreen
                    End If
                End If
            End If
            ' myResult starts as oYellow, so every path that sets nothing returns yellow.
            Return myResult
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim myError As New SerialKeyHelpers
            myError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            ' On an exception, the fixed value "#990000" stands in for the state colour, so the
            ' report row is still written with this value after the error has been logged and
            ' reported.
            Return "#990000"
        End Try
    End Function


End Class
