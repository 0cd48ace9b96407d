''' <summary>
''' Builds the HTML markup of a report as plain strings, which callers concatenate in order into one
''' page. The functions are shared and keep no state, so each call depends only on its arguments.
''' fWriteHeading, fWriteData and fWriteReportLine each emit table rows. closeLogFile only closes
''' the table, body and html elements, so the caller must already have opened them and must append
''' its result last.
''' </summary>
Public Class reportCommands

    ''' <summary>
    ''' Builds one two-column row. Column 1 opens the TR and column 2 closes it, with a fixed white
    ''' spacer cell between them. The type arguments are strings compared against numbers, so they
    ''' must hold numeric text such as "1".
    ''' </summary>
    Public Shared Function fWriteReportLine(col1Type As String, col1Text As String, col1Date As String, col1Color As String, col2Type As String, col2Text As String, col2Date As String, col2Color As String)
        Dim col1Style As String = ""
        Dim col2Style As String = ""
        ' Type 0 is a heading cell and always uses black, whatever colour was passed in.
        If col1Type = 0 Then
            col1Style = "head"
            col1Color = "#000000"
        End If
        If col1Type = 1 Then
            col1Style = "category"
            ' Type 1 entries are indented by two em spaces so they sit under a type 0 heading.
            col1Text = "&emsp;&emsp;" & col1Text
        End If
        If col1Type = 2 Then
            col1Style = "rlat"
            col1Text = col1Text
        End If
        ' Types 3 to 5 only set a style here; their rows below are fixed legend pairs that ignore
        ' the text, date and colour arguments.
        If col1Type = 3 Then
            col1Style = "category"
        End If
        If col1Type = 4 Then
            col1Style = "category"
        End If
        If col1Type = 5 Then
            col1Style = "category"
        End If
        If col2Type = 0 Then
            col2Style = "head"
            col2Color = "#000000"
        End If
        If col2Type = 1 Then
            col2Style = "category"
            col2Text = "&emsp;&emsp;" & col2Text
        End If

        Dim stylePad1 As String
        ' This spacer is always placed between the two column fragments, even when one of them is
        ' empty.
        stylePad1 = "           <TD bgcolor=#ffffff width=20 class=result height=10></TD>" & vbCrLf

        Dim col1Line As String
        col1Line = Nothing

        Dim col2Line As String
        col2Line = Nothing

        If col1Type = 0 Then
            col1Line = "       <TR>" & vbCrLf & "  <TD bgcolor=" & col1Color.ToString() & " width=500 class=" & col1Style.ToString() & " height=10>&emsp;" & col1Text.ToString() & "</TD>" & vbCrLf
        ElseIf col1Type = 1 Then
            Dim dt As String = ""
            ' The date is shown only for a non-empty date on a colour other than #FFC08C. For
            ' example, date "2020-01-01" with colour #76C175 gives "Protected Since: 2020-01-01",
            ' while the same date on #FFC08C gives an empty cell.
            If col1Date <> "" And col1Color <> "#FFC08C" Then dt = "Protected Since: " & col1Date.ToString()
            col1Line = "<TR>" & vbCrLf & "    <TD>" & vbCrLf & "        <table BORDER=0 CELLSPACING=0 CELLPADDING=0>" & vbCrLf & "            <td bgcolor=" & col1Color.ToString() & " width=300 class=" & col1Style.ToString() & ">" & col1Text.ToString() & "</td>" & vbCrLf & "            <td bgcolor=" & col1Color.ToString() & " width=200 class=" & col1Style.ToString() & " align=right>" & dt & "</td>" & vbCrLf & "        </table>" & vbCrLf & "    </TD>" & vbCrLf
        ElseIf col1Type = 2 Then
            ' For type 2, col1Color must hold two colours separated by "|", one for the text cell
            ' and one for the date cell; with no "|" the sArr(1) lookup fails.
            Dim sArr() As String = col1Color.Split("|"c)
            col1Line = "<TR>" & vbCrLf & "    <TD>" & vbCrLf & "        <table BORDER=1 CELLSPACING=0 CELLPADDING=0>" & vbCrLf & "            <td bgcolor=" & sArr(0) & " width=250 class=" & col1Style.ToString() & " align=left>&emsp;&emsp;&emsp;&emsp;" & col1Text & "</td>" & vbCrLf & "            <td bgcolor=" & sArr(1) & " width=250 class=" & col1Style.ToString() & " align=left>&emsp;&emsp;&emsp;&emsp;" & col1Date & "</td>" & vbCrLf & "        </table>" & vbCrLf & "    </TD>" & vbCrLf
        ElseIf col1Type = 3 Then
            ' The colours in these legend rows are the same values callers pass as cell colours,
            ' including #FFC08C, which also suppresses the date text.
            col1Line = "<TR>" & vbCrLf & "    <TD>" & vbCrLf & "        <table BORDER=0 CELLSPACING=0 CELLPADDING=0>" & vbCrLf & "            <td bgcolor=#76C175 width=250 class=category align=center>Policy active on Location</td>" & vbCrLf & "            <td bgcolor=#FFC08C width=250 class=category align=center>Applied & removed but not UNDONE</td>" & vbCrLf & "        </table>" & vbCrLf & "    </TD>" & vbCrLf
        ElseIf col1Type = 4 Then
            col1Line = "<TR>" & vbCrLf & "    <TD>" & vbCrLf & "        <table BORDER=0 CELLSPACING=0 CELLPADDING=0>" & vbCrLf & "            <td bgcolor=#C3F9C3 width=250 class=category align=center>Active with Exceptions</td>" & vbCrLf & "            <td bgcolor=#FFFFCE width=250 class=category align=center>Policy not Active</td>" & vbCrLf & "        </table>" & vbCrLf & "    </TD>" & vbCrLf
        ElseIf col1Type = 5 Then
            col1Line = "<TR>" & vbCrLf & "    <TD>" & vbCrLf & "        <table BORDER=0 CELLSPACING=0 CELLPADDING=0>" & vbCrLf & "            <td bgcolor=#A7DADC width=250 class=category align=center>Pending changes by Profile</td>" & vbCrLf & "            <td bgcolor=#F7BEF2 width=250 class=category align=center>Temporary Undo Active</td>" & vbCrLf & "        </table>" & vbCrLf & "    </TD>" & vbCrLf
        End If

        ' The row is closed only for column 2 types 0 and 1; any other value leaves col2Line as
        ' Nothing, which concatenates as empty, so no closing TR is written.
        If col2Type = 0 Then
            col2Line = "    <TD bgcolor=" & col2Color.ToString() & " width=500 class=" & col2Style.ToString() & " height=10>&emsp;" & col2Text.ToString() & "    </TD>" & vbCrLf & "</TR>" & vbCrLf & vbCrLf
        ElseIf col2Type = 1 Then
            Dim dt As String = ""
            If col2Date <> "" And col2Color <> "#FFC08C" Then dt = "Protected Since: " & col2Date.ToString()
            col2Line = "    <TD>" & vbCrLf & "        <table BORDER=0 CELLSPACING=0 CELLPADDING=0>" & vbCrLf & "            <td bgcolor=" & col2Color.ToString() & " width=300 class=" & col2Style.ToString() & ">" & col2Text.ToString() & "</td>" & vbCrLf & "            <td bgcolor=" & col2Color.ToString() & " width=200 class=" & col2Style.ToString() & " align=right>" & dt & "</td>" & vbCrLf & "        </tr>" & vbCrLf & "        </table>" & vbCrLf & "    </TD>" & vbCrLf & "</TR>" & vbCrLf & vbCrLf

        End If
        ' The order matters: column 1 carries the opening TR and column 2 the closing one.
        Return col1Line & stylePad1 & col2Line
    End Function

    Public Shared Function fWriteHeading(sHeading)
        ' The heading spans both report columns through colspan=2.
        fWriteHeading = "       <tr>" & vbCrLf & "           <td colspan=2 bgcolor=#ffffff width=900 class=head>" & sHeading.ToString() & "</td>" & vbCrLf & "       </tr>" & vbCrLf
    End Function

    Public Shared Function fWriteData(sName, sValue, oColor)
        ' Writes a label and value pair: the label sits right-aligned on grey, and the value uses
        ' the colour the caller passes.
        fWriteData = "       <tr>" & vbCrLf & "           <TD bgcolor=#cccccc width=280 align=right class=category height=10>" & sName.ToString() & "</TD>" & vbCrLf & "           <TD bgcolor=" & oColor.ToString & " width=320 class=result height=10>" & sValue.ToString() & "</TD>" & vbCrLf & "       </tr>" & vbCrLf
    End Function

    Public Shared Function closeLogFile()
        ' Closes only the outer table, body and html.
        closeLogFile = " </table>" & vbCrLf & "</body>" & vbCrLf & "</html>"
    End Function
End Class
