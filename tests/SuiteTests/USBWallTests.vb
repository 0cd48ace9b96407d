Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports USBWallService

Public Class USBWallTests
    ''' <summary>The pen stamp cipher that the agent decrypts (USBWall.TW_Decrypt).</summary>
    Private Shared Function Encrypt(text As String) As String
        Dim key(31) As Byte
        Dim hash = MD5.Create().ComputeHash(System.Text.Encoding.ASCII.GetBytes("YOUR_DECRYPTION_KEY"))
        Array.Copy(hash, 0, key, 0, 16)
        Array.Copy(hash, 0, key, 15, 16)
        Dim aes As New RijndaelManaged With {.Key = key, .Mode = CipherMode.ECB}
        Dim data = System.Text.Encoding.ASCII.GetBytes(text)
        Return Convert.ToBase64String(aes.CreateEncryptor().TransformFinalBlock(data, 0, data.Length))
    End Function

    Private Shared Function StampPen(serial As String) As String
        Dim drive = Path.Combine(Path.GetTempPath(), "pen" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(drive)
        Dim stampFile = drive & "/TW"
        Dim stamp As String
        Do ' the stamp holds the file's own creation time, so write again if a second passed
            File.Delete(stampFile)
            File.WriteAllText(stampFile, "")
            stamp = File.GetCreationTime(stampFile).ToString("MM/dd HH:mm:ss")
            File.WriteAllText(stampFile, Encrypt(serial & "^" & stamp) & vbCrLf)
        Loop Until File.GetCreationTime(stampFile).ToString("MM/dd HH:mm:ss") = stamp
        Return drive
    End Function

    <Fact>
    Public Sub ApprovesOnlyAStampedPenInTheRegistryPenList()
        Dim approved = StampPen("PEN-APPROVED")
        Dim other = StampPen("PEN-OTHER")
        Dim approvedLine = "PEN-APPROVED^" & File.GetCreationTime(approved & "/TW").ToString("MM/dd HH:mm:ss")
        Using store = Registry.LocalMachine.CreateSubKey("SOFTWARE\LabTech\Plugins\ThirdWall\store")
            store.SetValue("XMLUsbPens", "<NewDataSet><Table><Pen>" & Encrypt(approvedLine) & "</Pen></Table></NewDataSet>")
        End Using
        Dim wall As New USBWall
        Assert.True(wall.RunApproveProcess(approvedLine, approved))
        Dim otherLine = "PEN-OTHER^" & File.GetCreationTime(other & "/TW").ToString("MM/dd HH:mm:ss")
        Assert.False(wall.RunApproveProcess(otherLine, other))
    End Sub
End Class
