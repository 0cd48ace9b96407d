Imports System.IO
Imports Microsoft.Win32
Imports USBWallService

Public Class USBWallTests
    ''' <summary>The pen stamp cipher of the client screen, where pens are authorised.</summary>
    Private Shared ReadOnly Cipher As New QuasaLin.ucClientScreen(0, Nothing)

    ''' <summary>A folder standing in for a pen's drive, with the stamp file TW ("serial^creation time", encrypted).</summary>
    Private Shared Function StampPen(serial As String, ByRef line As String) As String
        Dim drive = Path.Combine(Path.GetTempPath(), "pen" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(drive)
        Dim stampFile = drive & "/TW"
        Do ' the stamp holds the file's own creation time, so write again if a second passed
            File.Delete(stampFile)
            File.WriteAllText(stampFile, "")
            line = serial & "^" & File.GetCreationTime(stampFile).ToString("MM/dd HH:mm:ss")
            File.WriteAllText(stampFile, Cipher.TW_Encrypt(line, String.Empty) & vbCrLf)
        Loop Until File.GetCreationTime(stampFile).ToString("MM/dd HH:mm:ss") = line.Split("^"c)(1)
        Return drive
    End Function

    <Fact>
    Public Sub ApprovesOnlyAStampedPenInThePenListThatTheAgentStores()
        Dim approvedLine As String = Nothing, otherLine As String = Nothing
        Dim approved = StampPen("PEN-APPROVED", approvedLine)
        Dim other = StampPen("PEN-OTHER", otherLine)
        Registry.LocalMachine.CreateSubKey("Software\LabTech\Plugins\ThirdWall\store").Dispose()
        Dim config As New BriteRen.clsConfig
        config.ProcessConfigData("<NewDataSet><Table><twnEnableUsbWall>1</twnEnableUsbWall></Table><Table1><ScInfo>Nothing</ScInfo></Table1>" &
                                 "<Table2><Badware>Nothing</Badware></Table2><Table3><Pens>" & Cipher.TW_Encrypt(approvedLine, String.Empty) & "</Pens></Table3></NewDataSet>")
        Dim wall As New USBWall
        Assert.True(wall.RunApproveProcess(approvedLine, approved))
        Assert.False(wall.RunApproveProcess(otherLine, other))
    End Sub
End Class
