' Implements the host's periodic sync hook for the plugin. Initialize stores the host
' control-center object, Syncronize uses it to run a fixed series of maintenance steps, and
' Decommision clears it. Each step reaches the database only through the host's GetSQL, SetSQL and
' GetDataSet calls. Flags in the properties tables decide whether old log rows are purged, whether
' the logon report is optimized and rebuilt, and whether ticket messages are rewritten. Initialize
' must run before Syncronize, because nearly every step dereferences the stored host.
Imports LabTech.Interfaces
Imports System.Xml

Public Class clsSync : Implements ISync
    Private m_ICtrlCenter2 As IControlCenter2
    ''' <summary>
    ''' Set by Initialize and cleared by Decommision. Every query in this class goes through it, so
    ''' it is Nothing before Initialize and after Decommision.
    ''' </summary>
    Private objHost As IControlCenter

    ''' <summary>
    ''' After this, a later Syncronize call throws at its first use of the host, and its outer Catch
    ''' only logs the error.
    ''' </summary>
    Public Sub Decommision() Implements ISync.Decommision
        objHost = Nothing
        Logevent("Sync Decomission:")
    End Sub

    Public Sub Initialize(ByVal Host As IControlCenter) Implements ISync.Initialize
        Try
            objHost = Host
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Public Sub Syncronize() Implements ISync.Syncronize
        Try
            Logevent("Synching Stuff Here")
            ' Rekey's result is only logged. The sync continues whether it succeeded or not.
            If SvrOps.Rekey(objHost) Then
                Logevent("*Rekey complete*")
            Else
                Logevent("!Rekey failure!")
            End If

            Dim strSql, sDeleteSQLLV, strDeleteSQLLV As String
            Dim sDeleteSQLUV, sDeleteSQLUA As String

            Logevent("Sending license data information.")
            TWInstaller.dailyLicenseProc(objHost)

            'For Daily license process
            Try
                ' This inner Try keeps a license-update failure from aborting the purges and the
                ' other steps below.
                If objHost IsNot Nothing Then
                    SerialKeyHelpers.UpdateMyLicense(objHost)
                Else
                    Logevent("No objHost available for overnight process!")
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            End Try

            ' Delete records older than 2 months from the Third Wall login verification (related) table
            strSql = "SELECT Value FROM properties WHERE Name = 'ThirdWallNoLogonPurge';"
            Dim strNoLogonPurge As String = objHost.GetSQL(String.Format(strSql))
            ' Only the text "true", in any letter case, suppresses the purge. Any other stored
            ' value lets both delete statements run.
            If strNoLogonPurge.ToLower() <> "true" Then
                ' The cutoff is 61 days before the current moment. A sync at noon removes rows
                ' whose EventDate is earlier than noon 61 days back.
                sDeleteSQLLV = "DELETE FROM plugin_tw_loginvalues WHERE EventDate < (NOW() - INTERVAL 61 DAY);"
                objHost.SetSQL(sDeleteSQLLV)
                strDeleteSQLLV = "DELETE FROM plugin_tw_loginreport WHERE EventDate < (NOW() - INTERVAL 61 DAY);"
                objHost.SetSQL(strDeleteSQLLV)
            End If
            If strNoLogonPurge.ToLower() = "true" Then
                Logevent("Key ThirdWallNoLogonPurge set true - skipping purge")
            End If

            'Delete records older than 2 months from the usbvalues table'
            strSql = "SELECT Value FROM properties WHERE Name = 'UsbWallNoLogPurge';"
            Dim strNoUsbLogPurge As String = objHost.GetSQL(String.Format(strSql))
            ' This uses the same opt-out rule as the logon purge, with its own flag and the
            ' TransferTimeDate column.
            If strNoUsbLogPurge.ToLower() <> "true" Then
                sDeleteSQLUV = "DELETE FROM plugin_tw_usbvalues WHERE TransferTimeDate < (NOW() - INTERVAL 61 DAY);"
                objHost.SetSQL(sDeleteSQLUV)
            End If
            If strNoUsbLogPurge.ToLower() = "true" Then
                Logevent("Key UsbWallNoLogPurge set true - skipping purge")
            End If

            'Delete records older than 1000 day from the plugin_tw_actionlogs table'
            strSql = "SELECT Value FROM properties WHERE Name = 'ThirdWallUserAuditNoPurge';"
            Dim strUseAuditNoPurge As String = objHost.GetSQL(String.Format(strSql))
            ' Audit rows are kept far longer, 1000 days, and have a separate opt-out flag, so they
            ' can be kept while the other logs are purged.
            If strUseAuditNoPurge.ToLower() <> "true" Then
                sDeleteSQLUA = "DELETE FROM plugin_tw_actionlogs WHERE DateTime < (NOW() - INTERVAL 1000 DAY);"
                objHost.SetSQL(sDeleteSQLUA)
            End If
            If strUseAuditNoPurge.ToLower() = "true" Then
                Logevent("Key ThirdWallUserAuditNoPurge set true - skipping purge")
            End If

            'Update Tickets for v2.9 Upgrade
            strSql = "UPDATE commands SET DateUpdated = NOW() WHERE Command = 1062 AND Parameters LIKE '4,%' AND `Status` <> 3;"
            ' This runs on every sync, so matching commands get DateUpdated refreshed each time,
            ' not just once.
            objHost.SetSQL(strSql)

            'Checks plugin names to rename them back - Temp due to labtech rollback excluding plugin info from backups - LT 11.1020.261
            Logevent("Checking plugin names")
            Dim struRemoteName As String
            Dim strsRemoteName As String

            struRemoteName = "SELECT `Name` from plugins where GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"
            strsRemoteName = "SELECT `Name` from plugins where GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';"

            ' Each fixed GUID selects one of the plugin's two rows. Their current names are read
            ' first so the rows are only rewritten when they differ.
            Dim RemoteNameReturn As String = objHost.GetSQL(struRemoteName)
            Dim RemoteServerReturn As String = objHost.GetSQL(strsRemoteName)

            If RemoteNameReturn <> Nothing Then
                Logevent("RemoteNameReturn: " & RemoteNameReturn)
            End If
            If RemoteServerReturn <> Nothing Then
                Logevent("RemoteServerReturn: " & RemoteServerReturn)
            End If


            Dim strRemoteName As String = "UPDATE plugins set `Name` = 'Third Wall Remote Agent' where GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"
            Dim strsServerName As String = "UPDATE plugins set `Name` = 'QuasaLin' where GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';"

            ' Any mismatch, including an empty result, triggers the update. As a result, each sync
            ' restores the fixed name if it was changed elsewhere.
            If RemoteNameReturn <> "Third Wall Remote Agent" Then
                objHost.SetSQL(strRemoteName)
                Logevent("Updating remote display name")
            End If

            If RemoteServerReturn <> "QuasaLin" Then
                objHost.SetSQL(strsServerName)
                Logevent("Updating server display name")
            End If

            'Check for plugin Author, reset if needed - update checks
            Dim struRemoteTM As String
            Dim strsRemoteTM As String

            struRemoteTM = "SELECT Author from plugins where GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"
            strsRemoteTM = "SELECT Author from plugins where GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';"

            ' This is the same check-and-reset pattern as the names above, applied to the Author
            ' column of both rows.
            Dim RemoteTMReturn As String = objHost.GetSQL(struRemoteTM)
            Dim RemoteServerTMReturn As String = objHost.GetSQL(strsRemoteTM)

            If RemoteTMReturn <> Nothing Then
                Logevent("RemoteTMReturn: " & RemoteTMReturn)
            End If
            If RemoteServerTMReturn <> Nothing Then
                Logevent("RemoteServerTMReturn: " & RemoteServerTMReturn)
            End If

            Dim strRemoteTM As String = "UPDATE plugins set Author = 'EvroRia™ 2023' where GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"
            Dim strsServerTM As String = "UPDATE plugins set Author = 'EvroRia™ 2023' where GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';"

            If RemoteTMReturn <> "EvroRia™ 2023" Then
                objHost.SetSQL(strRemoteTM)
                Logevent("Updating remote owner name")
            End If


            ' The server row gets its own comparison, so only the row that differs is rewritten.
            If RemoteServerTMReturn <> "EvroRia™ 2023" Then
                objHost.SetSQL(strsServerTM)
                Logevent("Updating remote owner name")
            End If

            ' Clean Past Events
            CleanOldDBEvents()

            'Overnight process update'
            Dim runthisnight As Boolean = False
            Dim skipthisnight As Boolean = False
            ' With TWOneOvernight set to "true", the optimize and report rebuild run only when the
            ' local hour is 0 through 6. A sync at 14:00 has Hour 14, which is greater than 6, so
            ' it skips them. With any other value, they run on every sync.
            Dim pruneCheckSQL As String = "SELECT `Value` FROM Properties WHERE `Name` = 'TWOneOvernight';"
            Dim pruneCheck As String = objHost.GetSQL(pruneCheckSQL)

            If pruneCheck.ToLower = "true" Then
                runthisnight = True
            End If

            If runthisnight = True Then
                Dim currTime As Integer = DateTime.Now.Hour

                If currTime > 6 Then
                    skipthisnight = True
                    Logevent("This run will skip Logon Report Maintenance")
                End If
            End If

            If skipthisnight = False Then

                Dim optimizev As String = "OPTIMIZE TABLE plugin_tw_loginvalues;"
                Dim optimizer As String = "OPTIMIZE TABLE plugin_tw_loginreport;"

                ' Both logon tables are optimized after the purges above have deleted their old
                ' rows.
                objHost.SetSQL(optimizev)
                objHost.SetSQL(optimizer)

                'Check if we should run the slow update - if so, update plugin_tw_loginreport table'
                Logevent("Overnight process building Logon Report table")
                Dim checkRunRptSQL As String = "SELECT VALUE AS RunUpdateOnRestart FROM properties WHERE NAME = 'ThirdWallUpdateReportRestart';"
                Dim checkRunRpt As String = objHost.GetSQL(checkRunRptSQL)
                Dim checkRunRptBox As String = checkRunRpt.ToLower

                ' Any value other than "false" after lowercasing, including an empty one, starts
                ' the rebuild.
                If checkRunRptBox <> "false" Then
                    Logevent("Overnight process updating Logon Report table")

                    '## fresh methodology (v2.5.4.8 onwards)'

                    Using plop As New TWOvernightProcess.ReportProc
                        ' The Using block disposes the report processor once the update returns or
                        ' throws.
                        plop.UpdateLoginReportTable(objHost)
                    End Using

                Else
                    Logevent("Overnight process skipping Logon Report table")
                End If
            End If

            'Check if maintenance Autoclosed ticket desc/note/subject is set to 1/default - update if needed'
            'Also add additional text for reply email purposes
            ' For Labtech R4 migration
            Logevent("Running ImproveTicketMessages")
            Dim checkAelfTix As String = "Select MaintAelfTix FROM plugin_tw_properties;"
            Dim checkMelcTix As String = "Select MaintMelcTix FROM plugin_tw_properties;"
            Dim checkDeraTix As String = "Select MaintDeraTix FROM plugin_tw_properties;"
            Dim checkEulrTix As String = "Select MaintEulrTix FROM plugin_tw_properties;"
            ' Each flag must equal exactly "1". Each flag maps to a fixed type number from 1 to 4
            ' passed to ImproveTicketMessages, and several can run in one sync.
            Dim todoAelfTix As String = objHost.GetSQL(checkAelfTix.ToString)
            Dim todoMelcTix As String = objHost.GetSQL(checkMelcTix.ToString)
            Dim todoDeraTix As String = objHost.GetSQL(checkDeraTix.ToString)
            Dim todoEulrTix As String = objHost.GetSQL(checkEulrTix.ToString)

            If todoAelfTix = "1" Then
                TWInstaller.ImproveTicketMessages(objHost, 1)
            End If

            If todoMelcTix = "1" Then
                TWInstaller.ImproveTicketMessages(objHost, 2)
            End If

            If todoDeraTix = "1" Then
                TWInstaller.ImproveTicketMessages(objHost, 3)
            End If

            If todoEulrTix = "1" Then
                TWInstaller.ImproveTicketMessages(objHost, 4)
            End If


        Catch ex As Exception
            ' An exception outside the license block ends the whole sync at that step. The
            ' remaining steps wait for the next call.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads scheduled database events whose names start with TW_. Each one whose EXECUTE_AT time
    ''' has passed has its body run directly through SetSQL, and then the event itself is dropped.
    ''' </summary>
    Public Sub CleanOldDBEvents()
        Try
            Dim strSql = objHost.GetDataSet("SELECT EVENT_NAME, EXECUTE_AT, EVENT_DEFINITION FROM information_schema.EVENTS WHERE EVENT_NAME LIKE 'TW_%';").GetXml
            Dim doc As New XmlDocument()
            doc.LoadXml(strSql)
            ' The XPath expects the DataSet's XML root to be NewDataSet and each row element to be
            ' Table.
            Dim nodeList As XmlNodeList = doc.DocumentElement.SelectNodes("/NewDataSet/Table")
            Dim defString As String = ""
            Dim eventname As String = ""
            Dim nextdate As Date = Now
            For Each node As XmlNode In nodeList
                Dim defdate As String = CDate(node.SelectSingleNode("EXECUTE_AT").InnerText)
                eventname = node.SelectSingleNode("EVENT_NAME").InnerText
                defString = node.SelectSingleNode("EVENT_DEFINITION").InnerText
                'Strip "BEGIN END DO" from the event definition to get the statement to run
                defString = defString.Replace("BEGIN", "")
                defString = defString.Replace("END", "")
                defString = defString.Replace("DO", "")

                ' Only events whose scheduled time has already passed are handled. Later ones are
                ' left alone.
                If defdate < nextdate Then
                    Logevent("Event Cleanup running: " + defString)
                    objHost.SetSQL(defString)
                    ' The event name is wrapped in backquotes so names containing special
                    ' characters still parse.
                    objHost.SetSQL("DROP EVENT IF EXISTS `" & eventname & "`;")
                End If
            Next
        Catch ex As Exception
            ' A failure here is logged and swallowed, so Syncronize still goes on to the overnight
            ' steps.
            Logevent("Error Clearing Past Events: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fixed name exposed through ISync.Name.
    ''' </summary>
    ReadOnly Property Name() As String Implements ISync.Name
        Get
            Return "Third Wall"
        End Get
    End Property
End Class
