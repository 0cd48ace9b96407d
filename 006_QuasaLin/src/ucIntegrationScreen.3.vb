' Drives a settings screen with three dropdowns (alert template, alert category and admin alert
' template), a list of AppData path exceptions, and two policy-frequency descriptions. Lists and
' current values come from objHost.GetDataSet as DataSet XML. That XML is kept in shared fields
' (AlertTemplateMasterList, AlertCategoryMasterList, AppDataExceptionList) and parsed again
' through the "/NewDataSet/Table" path whenever names or IDs are needed. Each change follows the
' same order: write with objHost.SetSQL, re-read from the database, then redraw. Errors are caught
' inside each method and sent to Logevent instead of being raised to the caller.
#Region " Imports "

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Web.Script.Serialization
Imports System.Windows.Forms
Imports System.Xml

Imports LabTech.Interfaces

#End Region ' Imports

Partial Public Class ucIntegrationScreen
    Inherits System.Windows.Forms.UserControl

#Region " Globals "

    ' Object reference to the Host.

#End Region ' Globals

#Region " Controls "

#End Region ' Controls

#Region " WinForm Controls "

#Region " Alert Template "

    ''' <summary>
    ''' Fills one dropdown and its three label text boxes. strSelectorType picks the set:
    ''' "AlertTemplate", "AlertCategory" or "AdminAlertTemplate". Any other value leaves the control
    ''' references and queries as Nothing, so the method ends in the catch block and only logs.
    ''' Items are appended without clearing, so a caller that reruns this must clear the combo
    ''' first, as ProfileSelector_OnChange does.
    ''' </summary>
    Private Sub PrepSelector(ByVal strSelectorType As String)
        Try
            Dim TemplateListQuery As String = Nothing       ' Query to generate a list of valid alert templates
            Dim CurrentValueQuery As String = Nothing       ' Query to extract the alert template associated with agent guid 3541...
            Dim TemplateList As String = Nothing            ' Variable to hold the contents of the currently loaded XML data
            Dim CurrentValue As String = Nothing            ' Variable to hold the contents of the currently loaded XML data

            Dim ComboBox As ComboBox = Nothing
            Dim CurrentValueLabel As TextBox = Nothing
            Dim ReportCategoryLabel As TextBox = Nothing
            Dim ReportNameLabel As TextBox = Nothing

            ' Both template selectors read the same alerttemplate table. Only the category
            ' selector reads infocategory, whose columns are ID and CategoryName instead of
            ' AlertActionID and Name.
            If strSelectorType = "AlertTemplate" Then
                ComboBox = ComboBoxAlertTemplates
                CurrentValueLabel = TextBox3
                ReportCategoryLabel = TextBox4
                ReportNameLabel = TextBox5
                TemplateListQuery = "SELECT AlertActionID, Name FROM alerttemplate ORDER BY NAME;"
            ElseIf strSelectorType = "AlertCategory" Then
                ComboBox = ComboBoxAlertCategory
                CurrentValueLabel = TextBox12
                ReportCategoryLabel = TextBox13
                ReportNameLabel = TextBox14
                TemplateListQuery = "SELECT ID, CategoryName FROM infocategory ORDER BY CategoryName;"
            ElseIf strSelectorType = "AdminAlertTemplate" Then
                ComboBox = ComboBoxAdminTemplate
                CurrentValueLabel = TextAdminAlertTop
                ReportCategoryLabel = TextAdminAlertMid
                ReportNameLabel = TextAdminAlertBottom
                TemplateListQuery = "SELECT AlertActionID, Name FROM alerttemplate ORDER BY NAME;"
            End If

            ' Get list of possible alert templates
            Using VariableDataset As DataSet = objHost.GetDataSet(String.Format(TemplateListQuery))
                ' XML is captured only when the first table has at least one row, so an empty
                ' result leaves TemplateList as Nothing.
                If VariableDataset IsNot Nothing Then
                    If VariableDataset.Tables(0).Rows.Count > 0 Then
                        TemplateList = VariableDataset.GetXml()
                    End If
                End If
            End Using

            ' Store the template list and pick the query for the current value
            If strSelectorType = "AlertTemplate" Then
                ' GetAlertTemplateIndexFromXml searches this stored XML when the user commits a
                ' pick, so it has to be filled here before any selection can be resolved to an ID.
                AlertTemplateMasterList = TemplateList
                ' LIKE with a leading wildcard matches every groupagents row whose GUID ends in
                ' this suffix. Several rows can come back, and ReadCurrentAlertTemplate checks
                ' whether they agree.
                CurrentValueQuery = "SELECT AlertAction FROM groupagents WHERE GUID LIKE '%3541-4d49-9c31-005efd500a0d';"
            ElseIf strSelectorType = "AlertCategory" Then
                AlertCategoryMasterList = TemplateList
                CurrentValueQuery = "SELECT TicketCategory FROM groupagents WHERE GUID LIKE '%3541-4d49-9c31-005efd500a0d';"
            ElseIf strSelectorType = "AdminAlertTemplate" Then
                ' The admin selector draws from the same alerttemplate table, so it shares
                ' AlertTemplateMasterList with the template selector instead of having its own
                ' field.
                AlertTemplateMasterList = TemplateList
                ' This query has no filter, so every row of plugin_tw_properties is read and
                ' compared.
                CurrentValueQuery = "SELECT TWAdminNotice FROM plugin_tw_properties;"
            End If

            ' Get current value for current agent guid 3541...
            Using VariableDataset As DataSet = objHost.GetDataSet(String.Format(CurrentValueQuery))
                If VariableDataset IsNot Nothing Then
                    If VariableDataset.Tables(0).Rows.Count > 0 Then
                        CurrentValue = VariableDataset.GetXml()
                    End If
                End If
            End Using

            ' Read all of the possiblevalues into the dropdown
            For Each strTemplateName As String In GetAlertTemplateNamesFromXml(TemplateList, strSelectorType)
                ' The default index "0" puts GetAlertTemplateNamesFromXml in listing mode, so
                ' names that are empty or begin with "~" never reach the dropdown.
                ComboBox.Items.Add(strTemplateName)
            Next

            ' Make our best guess at what *should* be selected
            Dim strCurrentSelection As String = "0"                                                     ' Create a stringvariable to receive the current setting.
            ' The result is "0" when rows disagree and the shared ID when they agree. It is an
            ' empty string or Nothing when there is no usable data; in that case the default "0"
            ' is kept.
            Dim strTempString As String = ReadCurrentAlertTemplate(CurrentValue, strSelectorType)       ' Extract the current value from alerttemplate group 3541, if it's valid, apply it.
            If Not String.IsNullOrEmpty(strTempString) Then strCurrentSelection = strTempString         ' Read current value.

            ' Write current setting to the screen
            If strCurrentSelection = "0" Then
                Dim strTempLabelText As String = "Multiple Alert Templates are currently assigned."
                If strSelectorType = "AlertCategory" Then strTempLabelText = "Multiple Alert Categories are currently assigned."
                If strSelectorType = "AdminAlertTemplate" Then strTempLabelText = "No Admin Alert Template has been set."
                CurrentValueLabel.Text = strTempLabelText
                ReportCategoryLabel.Text = Nothing
                ReportNameLabel.Text = Nothing
            Else
                ' Passing the current ID switches to exact ID matching, which skips the "~"
                ' filter. For example, ID "7" returns the name of the row whose ID column is "7",
                ' even if that name starts with "~".
                Dim TempList As List(Of String) = GetAlertTemplateNamesFromXml(TemplateList, strSelectorType, strCurrentSelection)
                Dim ReportCategoryText As String = "alert template."
                If strSelectorType = "AlertCategory" Then ReportCategoryText = "alert category."
                If strSelectorType = "AdminAlertTemplate" Then
                    CurrentValueLabel.Text = "All Third Wall Administrative Alerts are using the"
                Else
                    CurrentValueLabel.Text = "All Third Wall Alerts are currently using the"
                End If
                ' An empty list means the stored ID matches no row in the current list. Nothing
                ' comes back when parsing failed; both cases are reported as a removed assignment.
                If TempList Is Nothing OrElse TempList.Count = 0 Then
                    CurrentValueLabel.Text = "The assigned " & ReportCategoryText.TrimEnd("."c) & " no longer exists."
                    ReportCategoryLabel.Text = Nothing
                    ReportNameLabel.Text = Nothing
                Else
                    ' The three boxes read as one sentence: the lead text, the chosen name, then
                    ' "alert template." or "alert category.".
                    ReportCategoryLabel.Text = TempList(0).ToString
                    ReportNameLabel.Text = ReportCategoryText
                End If
            End If

        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the whole plugin_tw_appdataexcepts table as DataSet XML. It returns Nothing when the
    ''' table is empty or the query throws, and UpdateAppDataExceptionListView treats Nothing as
    ''' nothing to redraw.
    ''' </summary>
    Private Function GetAppDataExceptionList() As String
        Dim CurrentValue As String = Nothing

        Try
            Using VariableDataset As DataSet = objHost.GetDataSet(String.Format("SELECT Exceptionpath FROM plugin_tw_appdataexcepts;"))
                If VariableDataset IsNot Nothing Then
                    If VariableDataset.Tables(0).Rows.Count > 0 Then
                        CurrentValue = VariableDataset.GetXml()
                    End If
                End If
            End Using
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

        Return CurrentValue
    End Function

    ''' <summary>
    ''' Rebuilds ListBox1 from the cached XML, one entry per Table element's Exceptionpath. When the
    ''' cache is Nothing it exits before clearing, so the box keeps whatever entries it already had.
    ''' </summary>
    Private Sub UpdateAppDataExceptionListView()
        Try
            Dim ExceptionList As XmlNodeList
            If AppDataExceptionList Is Nothing Then Exit Sub
            ListBox1.Items.Clear()
            Dim TempXMLDocument As New XmlDocument()
            TempXMLDocument.LoadXml(AppDataExceptionList)
            ExceptionList = TempXMLDocument.SelectNodes("/NewDataSet/Table")
            For Each exceptionitem As XmlNode In ExceptionList
                AddItemToExeExceptionDisplay(exceptionitem("Exceptionpath").InnerText)
            Next
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' No duplicate check is made here; the database step in AddItemToExeExceptionList keeps paths
    ''' unique, and the redraw follows the table.
    ''' </summary>
    Private Sub AddItemToExeExceptionDisplay(ByVal strExceptionPath As String)
        Try
            ListBox1.Items.Add(strExceptionPath)
            ListBox1.EndUpdate()
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Items.Remove drops the first entry equal to the given string and does nothing when there is
    ''' none.
    ''' </summary>
    Private Sub RemoveItemFromExeExceptionDisplay(ByVal strExceptionPath As String)
        Try
            ListBox1.Items.Remove(strExceptionPath)
            ListBox1.EndUpdate()
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Backslashes and single quotes are doubled so the path stays inside the quoted SQL literal as
    ''' typed.
    ''' </summary>
    Private Sub AddItemToExeExceptionList(ByVal strExePath As String)
        Try
            Dim strQuery As String = "INSERT INTO plugin_tw_appdataexcepts (Exceptionpath) VALUES ('" & Replace(Replace(strExePath, "\", "\\"), "'", "''") & "');"

            objHost.SetSQL(strQuery)
            ' Removes every row whose path repeats a row with a higher ControlValueId, so only the
            ' newest copy survives. For example, rows 4 and 9 holding the same path leave only row
            ' 9.
            strQuery = "DELETE t1 FROM plugin_tw_appdataexcepts t1 INNER JOIN plugin_tw_appdataexcepts t2 WHERE t1.ControlValueId < t2.ControlValueId AND t1.ExceptionPath = t2.ExceptionPath;"
            objHost.SetSQL(strQuery)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RemoveItemFromExeExceptionList(ByVal strExePath As String)
        Try
            ' The path is escaped the same way as on insert, so the comparison matches the stored
            ' text. Every row equal to it is deleted.
            Dim strQuery As String = "DELETE FROM plugin_tw_appdataexcepts WHERE Exceptionpath = '" & Replace(Replace(strExePath, "\", "\\"), "'", "''") & "';"
            objHost.SetSQL(strQuery)
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a path typed for the AppData exception lists (global and client), and says why a path is refused.
    ''' </summary>
    Friend Shared Function AppDataExceptionPathIsValid(ByVal TempText As String, ByVal ListTitle As String) As Boolean
        ' The text must be longer than the prefix and start, case-insensitively, with %appdata% or
        ' %localappdata%. A bare "%AppData%" of exactly 9 characters is refused.
        If (TempText.Length > 9 AndAlso TempText.ToLower.Substring(0, 9) = "%appdata%") OrElse
                (TempText.Length > 14 AndAlso TempText.ToLower.Substring(0, 14) = "%localappdata%") Then
            ' The prefix supplies two % signs, so a count of exactly 2 means no other % or *
            ' appears. For example, "%AppData%\Tool\*.exe" counts 3 and is rejected.
            Dim WildcardCount As Integer = 0
            For Each element As Char In TempText
                If element = "%" Then
                    WildcardCount += 1
                End If
                If element = "*" Then
                    WildcardCount += 1
                End If
            Next

            If Not WildcardCount = 2 Then
                MessageBox.Show("The filepath may not include any wildcards other then '%AppData% or %LocalAppData%'.  Entry discarded.", ListTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            Return True
        ElseIf TempText <> Nothing Then
            MessageBox.Show("The filepath must begin with '%AppData% or %LocalAppData%'.  Entry discarded.", ListTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return False
    End Function

    ''' <summary>
    ''' After a valid entry is written, the cache is reloaded and the list redrawn, so the box shows
    ''' the deduplicated table rather than the typed text. The apply-changes notice appears only
    ''' while HowToApplyChangesPopupShown is False. The flag is then set, so later adds and removes
    ''' skip it.
    ''' </summary>
    Private Sub btnAddExceptionExe_Click(sender As Object, e As EventArgs) Handles btnAddExceptionExe.Click
        Try
            Dim TempText As String = InputBox("Enter the full path to the exception." & vbCrLf & "Path must begin with '%AppData% or %LocalAppData%'.", "Modify Global Exe Exeption List")

            If AppDataExceptionPathIsValid(TempText, "Modify Global Exe Exception List") Then
                AddItemToExeExceptionList(TempText.ToString)
                AppDataExceptionList = GetAppDataExceptionList()

                UpdateAppDataExceptionListView()
                If HowToApplyChangesPopupShown = False Then
                    MessageBox.Show("Changes will be applied once:" & vbCrLf & "A.) The 'Update Config' command is run." & vbCrLf & "B.) The remote computer is rebooted.", "AppData Exception Addition", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                HowToApplyChangesPopupShown = True

            End If
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A selection and a Yes answer are required. SelectedItem gives only the first selected entry,
    ''' so one path is removed per click.
    ''' </summary>
    Private Sub btnRemoveExceptionExe_Click(sender As Object, e As EventArgs) Handles btnRemoveExceptionExe.Click
        Try
            If ListBox1.SelectedItems.Count = 0 Then
                MessageBox.Show("You must select a file path to remove before pressing the 'remove' button.", "Modify Global Exe Exception List", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If MessageBox.Show("Are you sure you want to remove" & vbCrLf & ListBox1.SelectedItem.ToString & vbCrLf & "from the AppData Exe block exception list?", "Modify Global Exe Exception List", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim TempString = CType(ListBox1.SelectedItem, String)
                RemoveItemFromExeExceptionList(TempString)
                AppDataExceptionList = GetAppDataExceptionList()
                UpdateAppDataExceptionListView()
                ' Deleting the last row makes the reloaded cache Nothing, and the redraw above
                ' then exits without clearing. This explicit removal drops the stale entry in that
                ' case.
                RemoveItemFromExeExceptionDisplay(TempString)
                If HowToApplyChangesPopupShown = False Then
                    MessageBox.Show("Changes will be applied once:" & vbCrLf & "A.) The 'Update Config' command is run." & vbCrLf & "B.) The remote computer is rebooted.", "AppData Exception Addition", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                HowToApplyChangesPopupShown = True
            End If
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles a committed pick in any of the three dropdowns, telling them apart by the sender's
    ''' Name through late binding. The chosen name is mapped back to its ID through the cached
    ''' master lists, and the user must confirm before the ID is written. All three combos are then
    ''' cleared, since PrepSelector only appends, and FormLoad is called with the same sender and
    ''' arguments.
    ''' </summary>
    Private Sub ProfileSelector_OnChange(sender As Object, e As EventArgs) Handles ComboBoxAlertTemplates.SelectionChangeCommitted, ComboBoxAlertCategory.SelectionChangeCommitted, ComboBoxAdminTemplate.SelectionChangeCommitted

        Try
            Dim ThisControlsName As String = sender.name.ToString
            Dim SelectedValue As String = sender.SelectedItem.ToString
            If SelectedValue.Equals("") Then Exit Sub
            Dim SelectedValueIndex As String = Nothing

            If ThisControlsName = "ComboBoxAlertTemplates" Then SelectedValueIndex = GetAlertTemplateIndexFromXml(SelectedValue, "AlertTemplate")
            If ThisControlsName = "ComboBoxAlertCategory" Then SelectedValueIndex = GetAlertTemplateIndexFromXml(SelectedValue, "AlertCategory")
            ' The admin combo lists the same alerttemplate rows, so its name is resolved with the
            ' "AlertTemplate" type against AlertTemplateMasterList.
            If ThisControlsName = "ComboBoxAdminTemplate" Then SelectedValueIndex = GetAlertTemplateIndexFromXml(SelectedValue, "AlertTemplate")

            Dim TempConfirmationString As String = "Are you sure you want to change all Third Wall alerts to:"
            Dim TempConfirmationText As String = "Assign New Alert Template"

            If ThisControlsName = "ComboBoxAlertCategory" Then
                TempConfirmationString = "Are you sure you want to change all Third Wall alert categories to:"
                TempConfirmationText = "Assign New Alert Category"
            ElseIf ThisControlsName = "ComboBoxAdminTemplate" Then
                TempConfirmationString = "Are you sure you want to change the Alert Template used for all Third Wall Administrator notifications to:"
                TempConfirmationText = "Set Administrator Notifications"
            End If

            If MessageBox.Show(TempConfirmationString & vbCrLf & SelectedValue, TempConfirmationText, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                If ThisControlsName = "ComboBoxAlertTemplates" Then
                    ' The update reaches every groupagents row matched by the GUID suffix, the
                    ' same rows PrepSelector reads to show the current value.
                    objHost.SetSQL("UPDATE groupagents SET groupagents.AlertAction = '" & Replace(SelectedValueIndex, "'", "''") & "' WHERE GUID LIKE '%3541-4d49-9c31-005efd500a0d';")
                End If
                If ThisControlsName = "ComboBoxAlertCategory" Then
                    objHost.SetSQL("UPDATE groupagents SET groupagents.TicketCategory = '" & Replace(SelectedValueIndex, "'", "''") & "' WHERE GUID LIKE '%3541-4d49-9c31-005efd500a0d';")
                End If
                If ThisControlsName = "ComboBoxAdminTemplate" Then
                    ' INSERT with ON DUPLICATE KEY UPDATE creates the properties row or overwrites
                    ' TWAdminNotice in one statement. It relies on the table's unique key to
                    ' detect an existing row.
                    objHost.SetSQL("INSERT INTO plugin_tw_properties SET TWAdminNotice = '" & Replace(SelectedValueIndex, "'", "''") & "' ON DUPLICATE KEY UPDATE TWAdminNotice = '" & Replace(SelectedValueIndex, "'", "''") & "';")
                End If
                ComboBoxAlertTemplates.Items.Clear()
                ComboBoxAlertCategory.Items.Clear()
                ComboBoxAdminTemplate.Items.Clear()
                FormLoad(sender, e)
            End If
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Turns DataSet XML into display names. With the default index "0" it returns each non-empty
    ''' name that does not begin with "~". With any other index it returns the names whose ID column
    ''' equals that index, with no "~" filter. If parsing throws, it logs and returns Nothing
    ''' instead of a list.
    ''' </summary>
    Public Shared Function GetAlertTemplateNamesFromXml(ByVal strAlertTemplateListXml As String, ByVal strSelectorType As String, Optional ByVal AlertTemplateIndex As String = "0") As List(Of String)
        Dim ReturnedTemplateNames As New List(Of String)
        Dim TempArray As String()
        Try
            Dim ReportTemplateResults As XmlNodeList
            Dim TempXMLDocument As New XmlDocument()
            TempXMLDocument.LoadXml(strAlertTemplateListXml)
            ReportTemplateResults = TempXMLDocument.SelectNodes("/NewDataSet/Table")
            For Each sma As XmlNode In ReportTemplateResults
                ' Slot 0 holds the ID and slot 1 the name. New String(2) creates three slots, and
                ' the third stays unused.
                TempArray = New String(2) {}
                If strSelectorType = "AlertTemplate" OrElse strSelectorType = "AdminAlertTemplate" Then
                    TempArray(0) = sma("AlertActionID").InnerText
                    TempArray(1) = sma("Name").InnerText
                ElseIf strSelectorType = "AlertCategory" Then
                    TempArray(0) = sma("ID").InnerText
                    TempArray(1) = sma("CategoryName").InnerText
                End If
                If AlertTemplateIndex = "0" Then
                    ' The <> Nothing test is also false for an empty string, so Substring only
                    ' runs on names with at least one character.
                    If TempArray(1) <> Nothing AndAlso TempArray(1).Substring(0, 1) <> "~" Then
                        ReturnedTemplateNames.Add(TempArray(1))
                    End If
                Else
                    If TempArray(0) = AlertTemplateIndex Then
                        ReturnedTemplateNames.Add(TempArray(1))
                    End If
                End If
                TempArray = Nothing
            Next
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return Nothing
        End Try
        Return ReturnedTemplateNames
    End Function


    ''' <summary>
    ''' Reverse lookup from a display name to its ID in the cached master list for the given type.
    ''' Only "AlertTemplate" and "AlertCategory" load any XML. If several rows share the name, the
    ''' last one wins because each match overwrites the result. No match returns Nothing.
    ''' </summary>
    Private Function GetAlertTemplateIndexFromXml(ByVal AlertTemplateName As String, ByVal strSelectorType As String) As String
        Dim ReturnedValue As String = Nothing
        Try
            Dim ReportTemplateResults As XmlNodeList
            Dim TempXMLDocument As New XmlDocument()
            If strSelectorType = "AlertTemplate" Then TempXMLDocument.LoadXml(AlertTemplateMasterList)
            If strSelectorType = "AlertCategory" Then TempXMLDocument.LoadXml(AlertCategoryMasterList)
            ReportTemplateResults = TempXMLDocument.SelectNodes("/NewDataSet/Table")
            For Each sma As XmlNode In ReportTemplateResults
                Dim TempArray As String() = New String(2) {}
                If strSelectorType = "AlertTemplate" Then
                    TempArray(0) = sma("AlertActionID").InnerText
                    TempArray(1) = sma("Name").InnerText
                ElseIf strSelectorType = "AlertCategory" Then
                    TempArray(0) = sma("ID").InnerText
                    TempArray(1) = sma("CategoryName").InnerText
                End If
                If TempArray(1) = AlertTemplateName Then ReturnedValue = TempArray(0)
                TempArray = Nothing
            Next
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return Nothing
        End Try
        Return ReturnedValue
    End Function

    ''' <summary>
    ''' Reduces the current-value XML to one ID. The first non-empty value becomes the reference,
    ''' and any later row that differs sets the result to "0". For example, values 5, 5, 5 give "5"
    ''' and 5, 8 give "0". A blank row before the first value is skipped, but a blank row after it
    ''' counts as a difference.
    ''' </summary>
    Private Function ReadCurrentAlertTemplate(ByVal strAlertTemplateListXml As String, ByVal strSelectorType As String) As String

        Dim ReturnedValue As String = String.Empty

        Try
            If String.IsNullOrEmpty(strAlertTemplateListXml) Then Return ReturnedValue
            If String.IsNullOrEmpty(strSelectorType) Then Return ReturnedValue


            ' 2.) Find value for AlertAction field in group ID 3541
            '   A.) Scroll through all agents in 3541, checking to make sure that they have the same value.
            '   B.) If any single one is different, return 0 if they are not all the same.
            Dim AlertValueOuter As String = "AlertAction"
            ' The column name must match the one selected by PrepSelector's current-value query
            ' for the same type, or the node lookup below fails.
            If strSelectorType = "AlertCategory" Then AlertValueOuter = "TicketCategory"
            If strSelectorType = "AdminAlertTemplate" Then AlertValueOuter = "TWAdminNotice"
            Dim TempAlertValueInner As String = Nothing
            Dim ReportTemplateResults As XmlNodeList
            Dim TempXMLDocument As New XmlDocument()
            TempXMLDocument.LoadXml(strAlertTemplateListXml)
            ReportTemplateResults = TempXMLDocument.SelectNodes("/NewDataSet/Table")
            If Not ReportTemplateResults Is Nothing Then
                ' Retrieve each settings attributes into an array object
                For Each sma As XmlNode In ReportTemplateResults
                    ' Read list of agents
                    Dim CurrentActionMapID = sma(AlertValueOuter).InnerText
                    ' VB treats "" as equal to Nothing here, so empty values never become the
                    ' reference.
                    If TempAlertValueInner = Nothing AndAlso CurrentActionMapID <> Nothing Then
                        TempAlertValueInner = CurrentActionMapID
                    Else
                        If CurrentActionMapID <> TempAlertValueInner Then
                            ReturnedValue = "0"
                        End If
                    End If

                    CurrentActionMapID = Nothing
                Next
            End If

            ' ReturnedValue is still empty when no difference was seen, because "" = Nothing is
            ' true. The shared value is returned then, or Nothing when every row was blank.
            If ReturnedValue = Nothing Then ReturnedValue = TempAlertValueInner

        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return Nothing
        End Try
        Return ReturnedValue
    End Function

#End Region

#Region " Agent Policy Frequency "

    ''' <summary>
    ''' Treats the value as seconds and shows whole minutes by integer division, so 150 becomes 2.
    ''' Any target other than "User" writes the computer box.
    ''' </summary>
    Private Sub UpdateDescription(ByVal strTargetTB As String, ByVal strNewTime As Short)
        Try
            Dim strTextBoxMessage As String = "Computer"
            Dim strTempNewTime As String = String.Empty

            Dim TempTextBox = TBCompCurrentDesc
            If strTargetTB = "User" Then
                TempTextBox = TBUserCurrentDesc
                strTextBoxMessage = "User"
            End If

            ' Change the time.
            strTempNewTime = strNewTime \ 60

            TempTextBox.Text = "All Third Wall " & strTextBoxMessage & " Policy monitors will be run every " & strTempNewTime & " minutes."
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the interval for "Comp" or "User" from its own groupagents row and returns it as
    ''' Short. A non-numeric reply, or a number beyond Short range, ends in the catch block, and the
    ''' result stays 0.
    ''' </summary>
    Private Function GetCurrentIntervalValues(ByVal strTargetPolicyGroup As String) As Short
        Dim ReturnedPolicyInterval As Short = 0
        Try
            Dim intervalValue As String = Nothing
            Dim getCompIntervalValue As String = "SELECT groupagents.interval FROM groupagents WHERE groupagents.guid = 'af2813a1-3541-4d49-9c31-005efd500a0d';"
            Dim getUserIntervalValue As String = "SELECT groupagents.interval FROM groupagents WHERE groupagents.guid = 'af2813b5-3541-4d49-9c31-005efd500a0d';"

            If strTargetPolicyGroup = "Comp" Then
                intervalValue = getCompIntervalValue
            End If

            If strTargetPolicyGroup = "User" Then
                intervalValue = getUserIntervalValue
            End If

            ' Check for an existing value.
            Dim FoundIntervalTime As String = objHost.GetSQL(intervalValue)

            ' The raw reply is logged before conversion, so a value that fails conversion still
            ' shows in the log.
            Logevent(strTargetPolicyGroup & " IntervalResponse: " & FoundIntervalTime)

            ReturnedPolicyInterval = CShort(CInt(FoundIntervalTime))

        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

        Return ReturnedPolicyInterval

    End Function

    Private Sub Change_TBCompPolicyFreq(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBCompPolicyFreq.ValueChanged
        Try
            ' The value is read as Integer and narrowed to Short when passed to UpdateDescription,
            ' so values beyond Short range throw and are logged.
            Dim TempValue As Integer = CType(TBCompPolicyFreq.Value, Integer)
            Call UpdateDescription("Comp", TempValue)
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub


    Private Sub Change_TBUserPolicyFreq(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBUserPolicyFreq.ValueChanged
        Try
            ' Mirrors the computer handler, with "User" choosing the user description box.
            Call UpdateDescription("User", CType(TBUserPolicyFreq.Value, Integer))
        Catch ex As Exception
            Logevent(MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

#End Region


#End Region ' WinForms Controls

End Class
