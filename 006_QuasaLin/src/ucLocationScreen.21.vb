' Locks screen controls for policies held in a temporary block, and validates the location's text
' entries before anything is saved. LockTempExceptControls disables the inputs tied to each policy
' control whose PolicyInTempBlock is set. ValidateAllTextFields walks the policies shown on screen
' in a fixed order. It hands each field check to validateTextField and the complexity rule to
' ValidateComplexPassword, and it stops at the first failure with a warning dialog. Each of the
' three Try blocks logs an exception through Logevent and reports it with
' SerialKeyHelpers.PhoneErrorHome; the two validators then return False or Nothing.
Partial Public Class ucLocationScreen

    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' This method only disables controls and never re-enables them, so controls for policies not
    ''' in a temporary block keep whatever state earlier code gave them. Each policy check is
    ''' independent, so several groups can be locked in one call.
    ''' </summary>
    Private Sub LockTempExceptControls()

        Try


#Region " Rare temp exception conditions based on AD Join status "

            'disable name/domain toggle if no local admin exception
            If (PolicyControl7.PolicyInTempBlock) Then
                ToggleRlatCheckboxes(False)

            End If


            'disable UAC trackbar if no local admin exception
            If (PolicyControl8.PolicyInTempBlock) Then
                TrackBarUAC.Enabled = False
            End If


            'disable local RDP controls if no local admin exception
            If (PolicyControl10.PolicyInTempBlock) Then
                RadioButton10a.Enabled = False
                RadioButton10b.Enabled = False

            End If

            'disable local Internet access checkbox if no local admin exception
            If (PolicyControl11.PolicyInTempBlock) Then
                CheckBox11.Enabled = False
            End If


            'disable the 802.1x auth and ethernet pathway controls if no token
            If (PolicyControl14.PolicyInTempBlock) Then
                RadioButton14a.Enabled = False
                RadioButton14b.Enabled = False
            End If

            If (PolicyControl25.PolicyInTempBlock) Then 'set the Cloud Service checkboxes
                ToggleCloudCheckboxes(False)
            End If

            If (PolicyControl29.PolicyInTempBlock) Then 'set the Webmail Service checkboxes
                ToggleWebMailCheckboxes(False)
            End If

            If (PolicyControl30.PolicyInTempBlock) Then 'set the Social Networking checkboxes
                EnableSocialCheckboxes(False)

            End If

            If (PolicyControl31.PolicyInTempBlock) Then 'set the Email Service checkboxes
                CheckBox31.Enabled = False
            End If

            'disable print control if no token
            If (PolicyControl53.PolicyInTempBlock) Then
                GroupBox53.Enabled = False
            End If

            If (PolicyControl55.PolicyInTempBlock) Then
                TrackBar55a.Enabled = False
                TrackBar55b.Enabled = False
                CheckBox55a.Enabled = False
            End If




#End Region

        Catch ex As Exception
            ' An exception skips every check after the one that threw, so later policies are left
            ' as they were. The exception is logged and reported but not rethrown.
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SKH As New SerialKeyHelpers
            SKH.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try


    End Sub


    ''' <summary>
    ''' Returns True only when every on-screen field passes. The function name doubles as the result
    ''' variable, so each early Return or Exit Function hands back the False just assigned. Checks
    ''' run in a fixed order (admin name, password, complexity, logon title, logon body, canary
    ''' template) and stop at the first failure, so the user sees one warning per save attempt.
    ''' </summary>
    Private Function ValidateAllTextFields() As Boolean

        If writeErrorLogs Then
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " STARTING")
        End If
        Try

            ValidateAllTextFields = True

            If PolicyControl1.PolicyStateOnScreen Then
                Dim t1 As FieldValidationResponse = validateTextField("AdminName", TextBox1.Text)
                If t1.PassFail = False Then
                    ValidateAllTextFields = False
                    ' Only an admin name failure clears its policy's on-screen date; the other
                    ' failures leave their policy state alone.
                    PolicyControl1.PolicyDateOnScreen = Nothing
                    MessageBox.Show("An error has been detected in the Administrator Name field: " & vbNewLine & t1.Reason & vbNewLine & vbNewLine &
                                    "No changes have been saved.  Please remdiate the issue and re-save", "BriteRen Input Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return ValidateAllTextFields
                End If
            End If
            If PolicyControl2.PolicyStateOnScreen Then
                Dim t2 As FieldValidationResponse = validateTextField("AdminPass", TextBox2.Text)
                If t2.PassFail = False Then
                    ValidateAllTextFields = False
                    MessageBox.Show("An error has been detected in the Administrator Password field: " & vbNewLine & t2.Reason & vbNewLine & vbNewLine &
                                    "No changes have been saved.  Please remdiate the issue and re-save", "BriteRen Input Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return ValidateAllTextFields
                End If
            End If

            'test for the Complex Password option
            If PolicyControl2.PolicyStateOnScreen And PolicyControl48.PolicyStateOnScreen Then
                If Not ValidateComplexPassword(TextBox2.Text) Then
                    ValidateAllTextFields = False
                    MessageBox.Show("An error has been detected in the Administrator Password field: " & vbNewLine &
                                    "This location enforces complex passwords but the assigned Administrator password is not complex." & vbNewLine & vbNewLine &
                                    "No changes have been saved.  Please remdiate the issue and re-save", "BriteRen Input Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ProfileCantAssign = True
                    Return ValidateAllTextFields
                End If
            End If
            If PolicyControl37.PolicyStateOnScreen Then
                ' Title and body are validated separately with the same LogonMsg rules, so each
                ' failure names its own field.
                Dim t3 As FieldValidationResponse = validateTextField("LogonMsg", TextBox37a.Text)
                If t3.PassFail = False Then
                    ValidateAllTextFields = False
                    MessageBox.Show("An error has been detected in the Logon Message Title field: " & vbNewLine & t3.Reason & vbNewLine & vbNewLine &
                                    "No changes have been saved.  Please remdiate the issue and re-save", "BriteRen Input Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return ValidateAllTextFields
                End If
            End If
            If PolicyControl37.PolicyStateOnScreen Then
                Dim t4 As FieldValidationResponse = validateTextField("LogonMsg", TextBox37b.Text)
                If t4.PassFail = False Then
                    ValidateAllTextFields = False
                    MessageBox.Show("An error has been detected in the Logon Message Body field: " & vbNewLine & t4.Reason & vbNewLine & vbNewLine &
                                    "No changes have been saved.  Please remdiate the issue and re-save", "BriteRen Input Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return ValidateAllTextFields
                End If
            End If

            'test for ransomware Canary alert assignment
            If PolicyControl45.PolicyStateOnScreen Then
                ' The canary check fails only when all three conditions hold: ExtraData1 is empty,
                ' associatedText2 holds no template, and associatedText1 holds a value. For
                ' example, a set associatedText1 with a template assigned passes.
                If PolicyControl45.PolicyExtraData1 = String.Empty Then
                    'test for lack of extradata1, which would only occur if the admin sets a lower security profile assign that enables ransomware detection, but no alert template.
                    If PolicyControl45.associatedText2 Is Nothing Then
                        'only go on if associatedText2 (template) is empty,
                        If PolicyControl45.associatedText1 <> Nothing Then
                            'if the associated1 (which normally holds the number of days to leave the value in place is now null
                            'but only if the canary deadline# isn't also null, then raise exception
                            ValidateAllTextFields = False

                            MessageBox.Show("No Alert Template was assigned for Ransomware detection." & vbNewLine & vbNewLine &
                                            "No changes have been saved.  Please remdiate the issue and re-save", "BriteRen Input Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SKH As New SerialKeyHelpers
            SKH.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            ' An exception makes the result False, whatever checks had already passed.
            ValidateAllTextFields = False
        End Try

    End Function

    ''' <summary>
    ''' Returns a FieldValidationResponse whose Reason explains the first rule broken; the type
    ''' string selects the rule set. Rules run in order: empty value, forbidden leading keywords
    ''' (skipped for passwords), minimum length (passwords only), then forbidden characters.
    ''' </summary>
    Friend Function validateTextField(ByVal type As String, ByVal value As String) As FieldValidationResponse
        Try
            Dim FVR As New FieldValidationResponse
            Dim prohibitedChars As String = Nothing
            ' An empty value fails for every type before any other rule runs.
            If value = "" Then
                FVR.PassFail = False
                FVR.Reason = "Required field is empty."
                Return FVR
            End If
            If Not type = "AdminPass" Then
                ' The length guard keeps Substring from throwing on short input. The match is
                ' case-insensitive, so a logon title of 'Update the firmware' is rejected, while
                ' 'Upd' is too short to be tested.
                If value.Length > 5 AndAlso value.Substring(0, 6).ToUpper = "INSERT" Then
                    FVR.PassFail = False
                    FVR.Reason = "May not have 'INSERT' as first characters."
                    Return FVR
                End If
                If value.Length > 5 AndAlso value.Substring(0, 6).ToUpper = "UPDATE" Then
                    FVR.PassFail = False
                    FVR.Reason = "May not have 'UPDATE' as first characters."
                    Return FVR
                End If
                If value.Length > 5 AndAlso value.Substring(0, 6).ToUpper = "DELETE" Then
                    FVR.PassFail = False
                    FVR.Reason = "May not have 'DELETE' as first characters."
                    Return FVR
                End If
                If value.Length > 3 AndAlso value.Substring(0, 4).ToUpper = "DROP" Then
                    FVR.PassFail = False
                    FVR.Reason = "May not have 'DROP' as first characters."
                    Return FVR
                End If
                If value.Length > 6 AndAlso value.Substring(0, 7).ToUpper = "EXECUTE" Then
                    FVR.PassFail = False
                    FVR.Reason = "May not have 'EXECUTE' as first characters."
                    Return FVR

                End If
            End If
            Dim prohibitedList As New List(Of String)
            If type = "AdminName" Then
                ' prohibitedChars is only the text shown in the failure message; the actual test
                ' uses prohibitedList, so the two must be edited together. Chr(34) is the double
                ' quote.
                prohibitedChars = "/ \ [ ] : ; | = "" , + * ? < >"
                prohibitedList.Add(Chr(34))
                prohibitedList.Add("/")
                prohibitedList.Add("\")
                prohibitedList.Add("[")
                prohibitedList.Add("]")
                prohibitedList.Add(":")
                prohibitedList.Add(";")
                prohibitedList.Add("|")
                prohibitedList.Add("=")
                prohibitedList.Add(",")
                prohibitedList.Add("+")
                prohibitedList.Add("*")
                prohibitedList.Add("?")
                prohibitedList.Add("<")
                prohibitedList.Add(">")
            ElseIf type = "AdminPass" Then
                prohibitedChars = "< > : "" / \ | ? "
                prohibitedList.Add("<")
                prohibitedList.Add(">")
                prohibitedList.Add(":")
                prohibitedList.Add(Chr(34))
                prohibitedList.Add("/")
                prohibitedList.Add("\")
                prohibitedList.Add("|")
                prohibitedList.Add("?")
                'test to see if desired Min Pass Length
                If PolicyControl4.associatedText1 IsNot Nothing Then
                    ' associatedText1 holds the minimum length and is converted to a number for
                    ' the comparison. With a minimum of 8, 'Abc123!' (7 characters) fails here
                    ' before the character scan runs.
                    If value.Length < PolicyControl4.associatedText1 Then
                        FVR.PassFail = False
                        FVR.Reason = "Password length does not comply with established Minimum Password Length requirements."
                        Return FVR
                    End If
                End If
            ElseIf type = "LogonMsg" Then
                'There are currently no restrictions on the logon message title.
                FVR.PassFail = True
            End If
            'check for prohibited characters
            For Each pc As String In prohibitedList
                ' Each entry is a substring search, and the first prohibited character found ends
                ' the check; for example, 'adm:in' fails on the colon.
                If value.ToString.Contains(pc.ToString) Then
                    FVR.PassFail = False
                    FVR.Reason = "Required field may not contain the following characters: " & prohibitedChars
                    Return FVR
                End If
                ' PassFail is set back to True after each clean entry, so it is True when the loop
                ' finishes without a hit.
                FVR.PassFail = True
            Next
            Return FVR
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SKH As New SerialKeyHelpers
            SKH.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            ' On exception the caller receives Nothing rather than a response.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Counts how many of four character classes appear (uppercase, lowercase, digit, other) and
    ''' needs at least three. 'Passw0rd' scores upper, lower and digit for 3 and passes; 'password1'
    ''' scores 2 and fails; 'pass!word' scores lower and special for 2 and fails.
    ''' </summary>
    Private Function ValidateComplexPassword(ByVal strCurrentPassword As String) As Boolean

        If writeErrorLogs Then
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " STARTING")

        End If
        Dim rUpper As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("^(?=.*[A-Z])")
        Dim rLower As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("^(?=.*[a-z])")

        Dim rDigit As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("(?=.*[0-9])")

        ' This pattern matches a string made only of letters and digits, so the special-character
        ' point is earned when it does not match. An empty string also fails to match and earns
        ' that point, but scores 1 in all and still fails.
        Dim rSpecial As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("^[0-9a-zA-Z]+$")
        Dim intPatternMatch As Integer = 0


        If rUpper.IsMatch(strCurrentPassword) Then
            intPatternMatch += 1
        End If
        If rLower.IsMatch(strCurrentPassword) Then
            intPatternMatch += 1
        End If
        If rDigit.IsMatch(strCurrentPassword) Then
            intPatternMatch += 1
        End If
        If Not rSpecial.IsMatch(strCurrentPassword) Then
            intPatternMatch += 1
        End If
        ' Three of four classes is the threshold; a test of > 3 would demand all four.
        If intPatternMatch > 2 Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
