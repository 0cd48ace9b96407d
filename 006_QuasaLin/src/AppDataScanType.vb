''' <summary>
''' A dialog that lets the user pick up to 30 scan targets with check boxes and hands the choice
''' back as a 30-character string of "0" and "1". The constructor decodes the incoming string into
''' check marks. Apply adds up the Tag values of the checked boxes, turns that total into a
''' 30-character binary string written least significant bit first, stores it in iResponse and
''' closes the form. The caller reads iResponse after the form closes. Cancel closes the form
''' without touching iResponse.
''' </summary>
Public Class AppDataScanType
    ''' <summary>
    ''' Result read by the caller after the form closes. It starts as "0" from the numeric
    ''' initializer and stays "0" unless Apply succeeds, so a cancelled or closed dialog reports
    ''' "0".
    ''' </summary>
    Public iResponse As String = 0
    ''' <summary>
    ''' Selection string received at construction: "0" for none, or 30 characters where position i
    ''' set to "1" means CheckBox(i+1) is checked.
    ''' </summary>
    Public ExeScanTargets As String = "0"
    ''' <summary>
    ''' Reference to the calling prompt, kept only when one is passed; it is not read anywhere in
    ''' this class.
    ''' </summary>
    Public OriginObject As ButtonPrompt = Nothing
    ''' <summary>
    ''' CurrentSelections is copied into ExeScanTargets before decoding, so the check boxes reflect
    ''' it as soon as the form is shown.
    ''' </summary>
    Public Sub New(ByVal CurrentSelections As String, Optional ByRef ReceivedOriginObject As ButtonPrompt = Nothing)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Not ReceivedOriginObject Is Nothing Then
            OriginObject = ReceivedOriginObject
        End If
        ' These calls run before the form is shown, so TopMost and CenterScreen take effect when
        ' it first appears.
        Me.Focus()
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        ExeScanTargets = CurrentSelections
        ' Must run after InitializeComponent, because it sets Checked on the designer-created
        ' check boxes.
        CheckBoxesAlreadySelected()
    End Sub
    ''' <summary>
    ''' Decodes ExeScanTargets into check marks. It only ever sets boxes to checked, except in the
    ''' "0" case, so for a 30-character string any box the designer left checked stays checked.
    ''' </summary>
    Private Sub CheckBoxesAlreadySelected()
        Try
            ' The special value "0" clears all 30 boxes and stops; it is not parsed as a bit
            ' string.
            If ExeScanTargets = "0" Then
                CheckChecks(False)
                Exit Sub
            End If
            ' Any other length, including an empty string, is ignored and leaves every box as the
            ' designer set it.
            If ExeScanTargets.Length <> 30 Then
                Exit Sub
            End If
            For i = 0 To 30 - 1 Step 1
                ' Each character is compared on its own; only "1" checks a box, and any other
                ' character leaves it unchanged. For example, "101" followed by 27 zeros checks
                ' CheckBox1 and CheckBox3.
                If ExeScanTargets.Substring(i, 1) = "1" Then
                    If i = 0 Then
                        CheckBox1.Checked = True
                    End If
                    If i = 1 Then
                        CheckBox2.Checked = True
                    End If
                    If i = 2 Then
                        CheckBox3.Checked = True
                    End If
                    If i = 3 Then
                        CheckBox4.Checked = True
                    End If
                    If i = 4 Then
                        CheckBox5.Checked = True
                    End If
                    If i = 5 Then
                        CheckBox6.Checked = True
                    End If
                    If i = 6 Then
                        CheckBox7.Checked = True
                    End If
                    If i = 7 Then
                        CheckBox8.Checked = True
                    End If
                    If i = 8 Then
                        CheckBox9.Checked = True
                    End If
                    If i = 9 Then
                        CheckBox10.Checked = True
                    End If
                    If i = 10 Then
                        CheckBox11.Checked = True
                    End If
                    If i = 11 Then
                        CheckBox12.Checked = True
                    End If
                    If i = 12 Then
                        CheckBox13.Checked = True
                    End If
                    If i = 13 Then
                        CheckBox14.Checked = True
                    End If
                    If i = 14 Then
                        CheckBox15.Checked = True
                    End If
                    If i = 15 Then
                        CheckBox16.Checked = True
                    End If
                    If i = 16 Then
                        CheckBox17.Checked = True
                    End If
                    If i = 17 Then
                        CheckBox18.Checked = True
                    End If
                    If i = 18 Then
                        CheckBox19.Checked = True
                    End If
                    If i = 19 Then
                        CheckBox20.Checked = True
                    End If
                    If i = 20 Then
                        CheckBox21.Checked = True
                    End If
                    If i = 21 Then
                        CheckBox22.Checked = True
                    End If
                    If i = 22 Then
                        CheckBox23.Checked = True
                    End If
                    If i = 23 Then
                        CheckBox24.Checked = True
                    End If
                    If i = 24 Then
                        CheckBox25.Checked = True
                    End If
                    If i = 25 Then
                        CheckBox26.Checked = True
                    End If
                    If i = 26 Then
                        CheckBox27.Checked = True
                    End If
                    If i = 27 Then
                        CheckBox28.Checked = True
                    End If
                    If i = 28 Then
                        CheckBox29.Checked = True
                    End If
                    If i = 29 Then
                        CheckBox30.Checked = True
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors are logged with the method name and base exception, and the dialog opens with
            ' whatever boxes were set before the failure.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets all 30 boxes to the same state; any exception is swallowed without logging.
    ''' </summary>
    Private Sub CheckChecks(ByVal Checkstate As Boolean)
        Try
            CheckBox1.Checked = Checkstate
            CheckBox2.Checked = Checkstate
            CheckBox3.Checked = Checkstate
            CheckBox4.Checked = Checkstate
            CheckBox5.Checked = Checkstate
            CheckBox6.Checked = Checkstate
            CheckBox7.Checked = Checkstate
            CheckBox8.Checked = Checkstate
            CheckBox9.Checked = Checkstate
            CheckBox10.Checked = Checkstate
            CheckBox11.Checked = Checkstate
            CheckBox12.Checked = Checkstate
            CheckBox13.Checked = Checkstate
            CheckBox14.Checked = Checkstate
            CheckBox15.Checked = Checkstate
            CheckBox16.Checked = Checkstate
            CheckBox17.Checked = Checkstate
            CheckBox18.Checked = Checkstate
            CheckBox19.Checked = Checkstate
            CheckBox20.Checked = Checkstate
            CheckBox21.Checked = Checkstate
            CheckBox22.Checked = Checkstate
            CheckBox23.Checked = Checkstate
            CheckBox24.Checked = Checkstate
            CheckBox25.Checked = Checkstate
            CheckBox26.Checked = Checkstate
            CheckBox27.Checked = Checkstate
            CheckBox28.Checked = Checkstate
            CheckBox29.Checked = Checkstate
            CheckBox30.Checked = Checkstate
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Apply handler: it builds the new selection string from the current check marks and closes
    ''' the form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Try
            ' The total is only meaningful as a bit set if CheckBoxN's Tag holds 2^(N-1); then bit
            ' N-1 of the sum marks CheckBoxN.
            Dim CheckSum As Integer = DetermineCheckSumValue()
            ' The conversion writes the least significant bit first, so position i of the string
            ' lines up with CheckBox(i+1), which is the same layout the constructor decodes.
            Dim NewScanTargets As String = BitcodeToString(CheckSum)
            ' With no boxes checked the sum is 0 and this stores 30 zeros, not the single "0" that
            ' the constructor treats as "none".
            iResponse = NewScanTargets
            ' The value logged here is the selection received at construction, not the new value
            ' just stored in iResponse.
            Logevent("AppDataScanType saving ExeScanTargets: " & ExeScanTargets)
            Me.Close()
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Converts a non-negative integer to binary by repeated division by 2, appending each
    ''' remainder. The result is least significant bit first and padded with trailing zeros to 30
    ''' characters.
    ''' </summary>
    Public Function BitcodeToString(ByVal Bitcode As Integer) As String
        Dim Binairy As String = ""
        Try
            Dim lDecimalNumber As Integer = Bitcode
            ' Worked example for 5: 5 Mod 2 = 1 gives "1"; 2 Mod 2 = 0 gives "10"; 1 Mod 2 = 1
            ' gives "101"; the loop stops at 0. For 0 or a negative input the loop never runs and
            ' the string stays empty.
            While (lDecimalNumber > 0)
                Dim lTemp As Integer = lDecimalNumber \ 2
                Dim lRemainder As Integer = (lDecimalNumber Mod 2)
                Binairy &= lRemainder
                lDecimalNumber = lTemp
            End While
            Dim Varlen As Integer = Binairy.Length
            Dim AddZero As Integer = 30 - Varlen
            ' The zeros go on the right end, which holds the high bits. "101" becomes "101" plus
            ' 27 zeros. If the value needs more than 30 bits, StrDup gets a negative count and
            ' throws, so the catch logs it and the unpadded string is returned.
            Binairy &= StrDup(AddZero, "0")
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
        ' Returns whatever was built so far, even after an exception.
        Return Binairy
    End Function
    ''' <summary>
    ''' Adds up the Tag of every checked box, converted with CType. If a Tag cannot be converted or
    ''' the addition overflows, the catch logs it and the partial total built so far is returned.
    ''' </summary>
    Private Function DetermineCheckSumValue() As Integer
        Dim CheckSum As Integer = 0
        Try
            If CheckBox1.Checked Then
                CheckSum += CType(CheckBox1.Tag, Integer)
            End If
            If CheckBox2.Checked Then
                CheckSum += CType(CheckBox2.Tag, Integer)
            End If
            If CheckBox3.Checked Then
                CheckSum += CType(CheckBox3.Tag, Integer)
            End If
            If CheckBox4.Checked Then
                CheckSum += CType(CheckBox4.Tag, Integer)
            End If
            If CheckBox5.Checked Then
                CheckSum += CType(CheckBox5.Tag, Integer)
            End If
            If CheckBox6.Checked Then
                CheckSum += CType(CheckBox6.Tag, Integer)
            End If
            If CheckBox7.Checked Then
                CheckSum += CType(CheckBox7.Tag, Integer)
            End If
            If CheckBox8.Checked Then
                CheckSum += CType(CheckBox8.Tag, Integer)
            End If
            If CheckBox9.Checked Then
                CheckSum += CType(CheckBox9.Tag, Integer)
            End If
            If CheckBox10.Checked Then
                CheckSum += CType(CheckBox10.Tag, Integer)
            End If
            If CheckBox11.Checked Then
                CheckSum += CType(CheckBox11.Tag, Integer)
            End If
            If CheckBox12.Checked Then
                CheckSum += CType(CheckBox12.Tag, Integer)
            End If
            If CheckBox13.Checked Then
                CheckSum += CType(CheckBox13.Tag, Integer)
            End If
            If CheckBox14.Checked Then
                CheckSum += CType(CheckBox14.Tag, Integer)
            End If
            If CheckBox15.Checked Then
                CheckSum += CType(CheckBox15.Tag, Integer)
            End If
            If CheckBox16.Checked Then
                CheckSum += CType(CheckBox16.Tag, Integer)
            End If
            If CheckBox17.Checked Then
                CheckSum += CType(CheckBox17.Tag, Integer)
            End If
            If CheckBox18.Checked Then
                CheckSum += CType(CheckBox18.Tag, Integer)
            End If
            If CheckBox19.Checked Then
                CheckSum += CType(CheckBox19.Tag, Integer)
            End If
            If CheckBox20.Checked Then
                CheckSum += CType(CheckBox20.Tag, Integer)
            End If
            If CheckBox21.Checked Then
                CheckSum += CType(CheckBox21.Tag, Integer)
            End If
            If CheckBox22.Checked Then
                CheckSum += CType(CheckBox22.Tag, Integer)
            End If
            If CheckBox23.Checked Then
                CheckSum += CType(CheckBox23.Tag, Integer)
            End If
            If CheckBox24.Checked Then
                CheckSum += CType(CheckBox24.Tag, Integer)
            End If
            If CheckBox25.Checked Then
                CheckSum += CType(CheckBox25.Tag, Integer)
            End If
            If CheckBox26.Checked Then
                CheckSum += CType(CheckBox26.Tag, Integer)
            End If
            If CheckBox27.Checked Then
                CheckSum += CType(CheckBox27.Tag, Integer)
            End If
            If CheckBox28.Checked Then
                CheckSum += CType(CheckBox28.Tag, Integer)
            End If
            If CheckBox29.Checked Then
                CheckSum += CType(CheckBox29.Tag, Integer)
            End If
            If CheckBox30.Checked Then
                CheckSum += CType(CheckBox30.Tag, Integer)
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
        Return CheckSum
    End Function

    ''' <summary>
    ''' Select-all toggle: it copies its own state to all 30 boxes, so unchecking it clears every
    ''' box, including ones checked one by one.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        Try
            CheckBox1.Checked = chkAll.Checked
            CheckBox2.Checked = chkAll.Checked
            CheckBox3.Checked = chkAll.Checked
            CheckBox4.Checked = chkAll.Checked
            CheckBox5.Checked = chkAll.Checked
            CheckBox6.Checked = chkAll.Checked
            CheckBox7.Checked = chkAll.Checked
            CheckBox8.Checked = chkAll.Checked
            CheckBox9.Checked = chkAll.Checked
            CheckBox10.Checked = chkAll.Checked
            CheckBox11.Checked = chkAll.Checked
            CheckBox12.Checked = chkAll.Checked
            CheckBox13.Checked = chkAll.Checked
            CheckBox14.Checked = chkAll.Checked
            CheckBox15.Checked = chkAll.Checked
            CheckBox16.Checked = chkAll.Checked
            CheckBox17.Checked = chkAll.Checked
            CheckBox18.Checked = chkAll.Checked
            CheckBox19.Checked = chkAll.Checked
            CheckBox20.Checked = chkAll.Checked
            CheckBox21.Checked = chkAll.Checked
            CheckBox22.Checked = chkAll.Checked
            CheckBox23.Checked = chkAll.Checked
            CheckBox24.Checked = chkAll.Checked
            CheckBox25.Checked = chkAll.Checked
            CheckBox26.Checked = chkAll.Checked
            CheckBox27.Checked = chkAll.Checked
            CheckBox28.Checked = chkAll.Checked
            CheckBox29.Checked = chkAll.Checked
            CheckBox30.Checked = chkAll.Checked
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without writing iResponse, so the caller keeps seeing "0".
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
