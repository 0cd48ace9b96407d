Imports LabTech.Interfaces
Imports System.Data
Imports System.Xml


''' <summary>
''' Handles data that agents report for one computer: each recognised key in the gathered collection
''' is turned into a database statement, a stored-procedure call, a ticket or an alert. The host
''' passed to Initialize supplies both the database access and the computer and ticket services.
''' </summary>
Public Class ProcessLogonEvents
    Implements IGatherProcess

    ''' <summary>
    ''' Set by Initialize and cleared by Decommision; it is used to look up a computer's client and
    ''' location and, cast to ICoreFunctionality, to create tickets and raise alerts.
    ''' </summary>
    Private aspHost As IASPHost
    ''' <summary>
    ''' Receives the same host object as aspHost. Every database call below depends on Initialize
    ''' having run first.
    ''' </summary>
    Private DBAccess As IDatabaseAccess

    Public ReadOnly Property ConfigurationNumber() As System.Int32 _
        Implements LabTech.Interfaces.IGatherProcess.ConfigurationNumber
        Get
            Return 1099
        End Get
    End Property

    Public Sub Decommision() Implements LabTech.Interfaces.IGatherProcess.Decommision
        ' After this, any call into ProcessGatheredData dereferences Nothing. The outer Catch then
        ' returns the exception message instead of "1".
        Me.aspHost = Nothing
        Me.DBAccess = Nothing
    End Sub

    Public Sub Initialize(ByVal host As LabTech.Interfaces.IASPHost) Implements LabTech.Interfaces.IGatherProcess.Initialize
        ' The one host object is stored under both interfaces, so the database and host calls all
        ' reach the same instance.
        Me.DBAccess = host
        Me.aspHost = host
    End Sub

    Public ReadOnly Property Name() As System.String Implements LabTech.Interfaces.IGatherProcess.Name
        Get
            Return "Logon Processor"
        End Get

    End Property

    ''' <summary>
    ''' Keys are examined in the collection's order. The "LogonEvents", "logonwatcher" and "Logo"
    ''' branches return at once, so keys after them are never handled. The other branches run their
    ''' statements and move on to the next key, and unknown keys are skipped. If the loop finishes,
    ''' the result is "1"; any exception, such as a missing value or a bad number, is caught and its
    ''' message becomes the result.
    ''' </summary>
    Private Function ProcessGatheredData(ByVal computerId As Int32, ByVal data As System.Collections.Specialized.NameValueCollection, ByRef internal As Object) As System.String Implements LabTech.Interfaces.IGatherProcess.ProcessGatheredData
        Try

            For Each key As String In data.Keys
                If key = "LogonEvents" Then
                    ' The result is the computer id and the raw value joined by a colon. For
                    ' example, computer 57 with value "3" returns "57:3", whatever the Select
                    ' below matches.
                    Dim output = String.Format("{0}:{1}", computerId, data(key))
                    Select Case data(key)
                        Case "1"

                        Case "2"

                        Case "3"

                        Case "4"

                        Case "5"

                    End Select
                    Return output

                ElseIf key = "annihilate" Then
                    Dim aVal As String = Nothing
                    aVal = data("annihilate")
                    ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty
                    ' string, so a missing value and "" both skip the block.
                    If aVal <> Nothing Then
                        Dim insertStmt As String = Nothing
                        ' Only the first character picks the statement. For "1|482", case "1"
                        ' inserts the encryption-completed ticket note. Any other first character
                        ' leaves insertStmt as Nothing, and nothing is executed.
                        Select Case aVal.Substring(0, 1)
                            Case "1"
                                insertStmt = "INSERT INTO ticketdata (TicketID, DATA) VALUES (@TicketID, 'Annihilate Encryption Has Completed.');"
                            Case "2"
                                insertStmt = "UPDATE plugin_tw_ButtonStatus SET ButtonStat = 4 WHERE ButtonId = 4 AND ComputerId = @CompID;"
                            Case "3"
                                insertStmt = "INSERT INTO ticketdata (TicketID, DATA) VALUES (@TicketID,'Annihilate Decrypt Has Completed.');"
                            Case "4"
                                insertStmt = "DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId = @CompID AND ButtonId = 4;"
                            Case Else

                        End Select
                        If insertStmt <> Nothing Then
                            Dim sqlParams As String = Nothing
                            ' Everything after the first two characters becomes the ticket
                            ' parameter, so "1|482" yields "482". A value shorter than two
                            ' characters makes Substring throw, and the exception message is
                            ' returned.
                            sqlParams = aVal.Substring(2).ToString
                            ' Both parameters are always supplied, even though each statement
                            ' refers to only one of them.
                            Dim qParams = New ParameterizedQuery() With {
                                .Parameters = New List(Of IQueryParameter) From {
                                    New QueryParameter("@CompId", computerId.ToString),
                                    New QueryParameter("@TicketId", sqlParams)
                                },
                                .Query = insertStmt
                            }
                            Me.DBAccess.ParameterizedNonQuery(qParams)
                        End If
                    End If

                ElseIf key = "logonwatcher" Then
                    Dim lVal As String = String.Empty
                    lVal = data("logonwatcher")
                    ' The value carries "|" wherever "<" belongs, so it must be restored before it
                    ' can be parsed as XML.
                    lVal = lVal.Replace("|", "<")
                    Dim allNodes(-1) As String
                    allNodes = PullNodesFromXML(lVal, "Table")

                    ' Rows are joined with a comma and line break and closed with a semicolon. Two
                    ' rows give "(…),\r\n(…);", and no rows give just ";". The whole list goes to
                    ' the procedure as one string parameter.
                    Dim allInsertNodes As String = String.Join("," & vbCrLf, allNodes) & ";"
                    Dim qStmt As String = "CALL TW_SetLogonValues(@AllValues);"
                    Dim query = New ParameterizedQuery() With {
                        .Parameters = New List(Of IQueryParameter) From {
                            New QueryParameter("@AllValues", allInsertNodes.ToString)
                        },
                        .Query = qStmt
                    }
                    Dim que As Data.DataSet = New DataSet
                    ' The procedure's result set is returned to the caller as DataSet XML, ending
                    ' the loop.
                    Return Me.DBAccess.ParameterizedQuery(query).GetXml.ToString()

                ElseIf key = "selfexcept" Then
                    Dim sVal As String = Nothing
                    sVal = data("selfexcept")
                    ' Runs only when the value is non-empty, for the same Nothing-comparison
                    ' reason as the "annihilate" branch.
                    If sVal <> Nothing Then
                        Dim qStmt As String = "CALL TW_SelfExcept(@CompId, @TodaysDate);"
                        Dim qParams = New ParameterizedQuery() With {
                            .Parameters = New List(Of IQueryParameter) From {
                                New QueryParameter("@CompId", computerId.ToString),
                                New QueryParameter("@TodaysDate", sVal)
                            },
                            .Query = qStmt
                        }
                        Me.DBAccess.ParameterizedNonQuery(qParams)
                    End If

                ElseIf key = "isolatebutton" Then
                    ' The button id and status are fixed literals. Status 3 is the value that the
                    ' "IsolateButtonRelease" branch deletes.
                    Dim qStmt As String = "INSERT INTO plugin_tw_buttonstatus(ComputerId, ButtonId, ButtonStat) VALUES(@CompId, '1', '3');"
                    Dim qParams = New ParameterizedQuery() With {
                        .Parameters = New List(Of IQueryParameter) From {
                            New QueryParameter("@CompId", computerId.ToString)
                        },
                        .Query = qStmt
                    }
                    Me.DBAccess.ParameterizedNonQuery(qParams)

                ElseIf key = "lockoutbutton" Then
                    ' This differs from "isolatebutton" only in button id 2. It uses the same
                    ' status 3, so "IsolateButtonRelease" also removes this row.
                    Dim qStmt As String = "INSERT INTO plugin_tw_buttonstatus(ComputerId, ButtonId, ButtonStat) VALUES(@CompId, '2', '3');"
                    Dim qParams = New ParameterizedQuery() With {
                        .Parameters = New List(Of IQueryParameter) From {
                            New QueryParameter("@CompId", computerId.ToString)
                        },
                        .Query = qStmt
                    }
                    Me.DBAccess.ParameterizedNonQuery(qParams)

                ElseIf key = "usb_to_add" Then
                    Dim uVal As String = "nothing"
                    uVal = data("usb_to_add")
                    ' The client id comes from the host's computer record, not from the gathered
                    ' data.
                    Dim clienID As Integer = aspHost.GetComputer(computerId).ClientID
                    ' The same "|" to "<" restoration as "logonwatcher". The XML is then passed
                    ' whole to the procedure rather than parsed here.
                    uVal = uVal.Replace("|", "<")
                    Dim qStmt As String = "CALL TW_SetUsbValues(@CompId, @ClientId, @USBAudits);"
                    Dim qParams = New ParameterizedQuery() With {
                        .Parameters = New List(Of IQueryParameter) From {
                            New QueryParameter("@CompId", computerId.ToString),
                            New QueryParameter("@ClientId", clienID.ToString),
                            New QueryParameter("@USBAudits", uVal.ToString)
                        },
                        .Query = qStmt
                    }

                    Me.DBAccess.ParameterizedNonQuery(qParams)

                ElseIf key = "send_ticket" Then
                    Dim tick_id As Integer = 0
                    Dim ccHost As ICoreFunctionality = Me.aspHost
                    ' Expects "title|description|priority". Fewer than three parts makes values(2)
                    ' throw, and the message is returned.
                    Dim values() As String = data(key).Split("|"c)
                    Dim tick_title As String = values(0).ToString
                    Dim data_desc As String = values(1).ToString
                    Dim priority As String = values(2).ToString
                    ' Only priorities "1", "2" and "3" create a ticket. Any other priority creates
                    ' nothing and the branch ends silently. Every title gets the prefix "TW - ".
                    Select Case priority
                        Case "1"
                            ' Each case creates the ticket and then adds the description as its
                            ' first data item. The three cases differ in the numeric argument
                            ' passed after the subject: 16, 10 or 0.
                            tick_id = ccHost.CreateTicket(0, computerId, 0, Nothing, "", "TW - " & tick_title, 16, 0, 0, 0, 0, 0)
                            ccHost.CreateTicketDataItem(tick_id,
                                                        1,
                                                        data_desc,
                                                        "",
                                                        -1,
                                                        0,
                                                        0,
                                                        Nothing,
                                                        "",
                                                        "",
                                                        1,
                                                        "NOW()",
                                                        True)
                        Case "2"
                            tick_id = ccHost.CreateTicket(0, computerId, 0, Nothing, "", "TW - " & tick_title, 10, 0, 0, 0, 0, 0)
                            ccHost.CreateTicketDataItem(tick_id,
                                                        1,
                                                        data_desc,
                                                        "",
                                                        -1,
                                                        0,
                                                        0,
                                                        Nothing,
                                                        "",
                                                        "",
                                                        1,
                                                        "NOW()",
                                                        True)
                        Case "3"
                            tick_id = ccHost.CreateTicket(0, computerId, 0, Nothing, "", "TW - " & tick_title, 0, 0, 0, 0, 0, 0)
                            ccHost.CreateTicketDataItem(tick_id,
                                                            1,
                                                            data_desc,
                                                            "",
                                                            -1,
                                                            0,
                                                            0,
                                                            Nothing,
                                                            "",
                                                            "",
                                                            1,
                                                            "NOW()",
                                                            True)
                            ' Only priority "3" adds this second data item, with type 6 and the
                            ' text "Ticket Closed", after the description item.
                            ccHost.CreateTicketDataItem(tick_id,
                                                            6,
                                                            "Ticket Closed",
                                                            "",
                                                            -1,
                                                            0,
                                                            0,
                                                            Nothing,
                                                            "",
                                                            "",
                                                            1,
                                                            "NOW()",
                                                            True)


                    End Select
                    ccHost = Nothing

                ElseIf key = "raise_alert" Then
                    Dim ccHost As ICoreFunctionality = Me.aspHost
                    ccHost = Me.aspHost
                    ' Expects "templateId|computerName|attributes", and at least three parts must
                    ' be present.
                    Dim values() As String = data(key).Split("|"c)
                    Dim tmplt_id As String = values(0).ToString
                    Dim comp_name As String = values(1).ToString
                    Dim attrs As String = values(2).ToString
                    Dim tId As Integer = 0
                    ' An empty template id falls back to 0. A non-numeric one makes CInt throw,
                    ' and the message is returned.
                    If tmplt_id <> String.Empty Then tId = CInt(tmplt_id)
                    ' The computer name and attributes are joined with "~~~". For example, "PC1"
                    ' and "disk" give the subject "PC1~~~disk".
                    Dim AlertSubject As String = comp_name & "~~~" & attrs
                    ' GetComputer is called twice, once for the location and once for the client,
                    ' and both values are passed to the alert.
                    Dim LocID As Integer = aspHost.GetComputer(computerId).LocationID
                    Dim ClientID As Integer = aspHost.GetComputer(computerId).ClientID
                    ccHost.RaiseAlertTemplate(tId, 0, computerId, AlertSubject, "", ClientID, 0, LocID)
                    ccHost = Nothing

                ElseIf key = "TwAppDataExeAudit" Then
                    Dim uFNVal As String = "nothing"
                    uFNVal = data("TwAppDataExeAudit")
                    Dim uclientID As Integer = aspHost.GetComputer(computerId).ClientID
                    ' Restores "<" from "|" before the XML of found file names is handed to the
                    ' procedure.
                    uFNVal = uFNVal.Replace("|", "<")
                    Dim uFNstmt As String = "CALL TW_SetExeAuditFinds(@ClientId, @FileNamesXML);"
                    Dim qParams = New ParameterizedQuery() With {
                        .Parameters = New List(Of IQueryParameter) From {
                            New QueryParameter("@ClientId", uclientID.ToString),
                            New QueryParameter("@FileNamesXML", uFNVal.ToString)
                        },
                        .Query = uFNstmt
                    }
                    ' The audit results are stored first, and then a per-computer stats row is
                    ' recorded.
                    Me.DBAccess.ParameterizedNonQuery(qParams)
                    ' INSERT IGNORE makes MySQL skip a row that would break a unique key instead
                    ' of failing the call, so a repeated report does not raise an error.
                    Dim packStmt As String = "INSERT IGNORE INTO plugin_tw_exeauditstats (ClientId, ComputerId, DateTime) VALUES (@ClientId, @CompId, now());"
                    Dim qParamsTwo = New ParameterizedQuery() With {
                        .Parameters = New List(Of IQueryParameter) From {
                            New QueryParameter("@ClientId", uclientID.ToString),
                            New QueryParameter("@CompId", computerId.ToString)
                        },
                        .Query = packStmt
                    }
                    Me.DBAccess.ParameterizedNonQuery(qParamsTwo)

                ElseIf key = "Logo" Then
                    ' Takes no parameters and uses no data from the agent. It returns at most one
                    ' row, from the file library entry named "ReportLogo".
                    Dim sVal As String = "SELECT FileData FROM filelibrary WHERE FileName = 'ReportLogo' LIMIT 1;"
                    Dim qParams = New ParameterizedQuery() With {
                        .Query = sVal
                    }
                    Dim DQ As New DataSet
                    ' Like "logonwatcher", this returns the result set's DataSet XML and stops
                    ' processing further keys.
                    Return Me.DBAccess.ParameterizedQuery(qParams).GetXml.ToString()

                ElseIf key = "IsolateButtonRelease" Then
                    ' Deletes every row with status 3 for this computer. That covers both the
                    ' isolate and lockout rows inserted above.
                    Dim sVal As String = "DELETE FROM plugin_tw_buttonstatus WHERE ComputerId = @CompId AND ButtonStat = 3;"
                    Dim qParams = New ParameterizedQuery() With {
                        .Parameters = New List(Of IQueryParameter) From {
                            New QueryParameter("@CompId", computerId.ToString)
                        },
                        .Query = sVal
                    }
                    Me.DBAccess.ParameterizedNonQuery(qParams)

                ElseIf key = "IsolateButtonTally" Then
                    ' Only the computer's location id is passed on, and the gathered value itself
                    ' is not read.
                    Dim locID As Integer = aspHost.GetComputer(computerId).LocationID
                    Dim qStmt As String = "CALL TW_LocationInsert(@LocationId);"
                    Dim qParams = New ParameterizedQuery() With {
                        .Parameters = New List(Of IQueryParameter) From {
                            New QueryParameter("@LocationId", CStr(locID))
                        },
                        .Query = qStmt
                    }
                    Me.DBAccess.ParameterizedNonQuery(qParams)

                End If
            Next
            Return "1"
        Catch e As Exception
            Return e.Message
        End Try
    End Function

    ''' <summary>
    ''' Builds one SQL value tuple per child element of each element named nodeName, reading eleven
    ''' fixed attributes from each child. A document that fails to parse raises an XmlException to
    ''' the caller. For "logonwatcher" that exception is caught by ProcessGatheredData.
    ''' </summary>
    Public Function PullNodesFromXML(ByVal XmlDoc As String, ByVal nodeName As String) As String()
        ' Starts as a zero-length array, so a document with no matching elements returns an empty
        ' array.
        Dim allRows(-1) As String
        Try
            Dim mainDoc = New XmlDocument
            mainDoc.LoadXml(XmlDoc)
            Dim Data_nodes As XmlNodeList
            Data_nodes = mainDoc.GetElementsByTagName(nodeName)
            For Each node As XmlElement In Data_nodes
                ' Each child is read as an XmlElement. Its attributes are taken by name, and a
                ' missing attribute yields an empty string.
                For Each child As XmlElement In node.ChildNodes
                    Dim LogId As String = child.GetAttribute("LogonDataLogId")
                    Dim ScrnLock As String = child.GetAttribute("LogonDataScreenLock")
                    Dim LocationId As String = child.GetAttribute("LogonDataLocationId")
                    Dim computerId As String = child.GetAttribute("LogonDataComputerId")
                    Dim domain As String = child.GetAttribute("LogonDataDomain")
                    Dim user As String = child.GetAttribute("LogonDataUser")
                    Dim eventName As String = child.GetAttribute("LogonDataEventName")
                    Dim outcome As String = child.GetAttribute("LogonDataOutcome")
                    Dim timeDate As String = child.GetAttribute("LogonDataDate")
                    Dim ipAdd As String = child.GetAttribute("LogonDataIP")
                    Dim addit As String = child.GetAttribute("LogonDataAdditional")

                    ' An empty or missing attribute becomes the bare word NULL. Any other value is
                    ' escaped and wrapped in double quotes; for example, LogonDataUser="bob"
                    ' becomes "bob" with its quotes.
                    If String.IsNullOrEmpty(LogId) Then LogId = "NULL" Else LogId = Chr(34) & EscapeSqlText(LogId) & Chr(34)
                    If String.IsNullOrEmpty(ScrnLock) Then ScrnLock = "NULL" Else ScrnLock = Chr(34) & EscapeSqlText(ScrnLock) & Chr(34)
                    If String.IsNullOrEmpty(LocationId) Then LocationId = "NULL" Else LocationId = Chr(34) & EscapeSqlText(LocationId) & Chr(34)
                    If String.IsNullOrEmpty(computerId) Then computerId = "NULL" Else computerId = Chr(34) & EscapeSqlText(computerId) & Chr(34)
                    If String.IsNullOrEmpty(domain) Then domain = "NULL" Else domain = Chr(34) & EscapeSqlText(domain) & Chr(34)
                    If String.IsNullOrEmpty(user) Then user = "NULL" Else user = Chr(34) & EscapeSqlText(user) & Chr(34)
                    If String.IsNullOrEmpty(eventName) Then eventName = "NULL" Else eventName = Chr(34) & EscapeSqlText(eventName) & Chr(34)
                    If String.IsNullOrEmpty(outcome) Then outcome = "NULL" Else outcome = Chr(34) & EscapeSqlText(outcome) & Chr(34)
                    If String.IsNullOrEmpty(timeDate) Then timeDate = "NULL" Else timeDate = Chr(34) & EscapeSqlText(timeDate) & Chr(34)
                    If String.IsNullOrEmpty(ipAdd) Then ipAdd = "NULL" Else ipAdd = Chr(34) & EscapeSqlText(ipAdd) & Chr(34)
                    If String.IsNullOrEmpty(addit) Then addit = "NULL" Else addit = Chr(34) & EscapeSqlText(addit) & Chr(34)

                    ' Grows the array by one while keeping its contents. At length 0, ReDim
                    ' allRows(0) gives one slot, and the new row goes in the last index.
                    ReDim Preserve allRows(allRows.Length)
                    ' Each tuple has thirteen values: a leading NULL, the eleven attributes in
                    ' fixed order, and a trailing 1. The procedure receiving these rows depends on
                    ' that column order.
                    allRows(UBound(allRows)) = ("(" &
                                                "NULL, " &
                                                LogId.ToString & ", " &
                                                ScrnLock.ToString & ", " &
                                                LocationId.ToString & ", " &
                                                computerId.ToString & ", " &
                                                domain.ToString & ", " &
                                                user.ToString & ", " &
                                                eventName.ToString & ", " &
                                                outcome.ToString & ", " &
                                                timeDate.ToString & ", " &
                                                ipAdd.ToString & ", " &
                                                addit.ToString &
                                                ", 1)")

                Next
            Next
        Catch ex As Exception
            ' Rethrows unchanged, so the caller sees the original exception.
            Throw
        End Try
        Return allRows
    End Function

    Private Shared Function EscapeSqlText(ByVal value As String) As String
        ' Backslashes are doubled first so that the backslashes added for quotes are not doubled
        ' again. For example, c:\x becomes c:\\x, O'Neil becomes O\'Neil, and a"b becomes a\"b.
        Return value.Replace("\", "\\").Replace("'", "\'").Replace(Chr(34), "\" & Chr(34))
    End Function

    ''' <summary>
    ''' This two-argument overload ignores its data and returns Nothing. All key handling is in the
    ''' three-argument overload above.
    ''' </summary>
    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As System.Collections.Specialized.NameValueCollection) As String Implements LabTech.Interfaces.IGatherProcess.ProcessGatheredData
        Return Nothing
    End Function

End Class
