Imports System.Diagnostics.Eventing.Reader
Imports System.IO
Imports System.Management
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Xml
Imports Microsoft.Win32

''' <summary>
''' Enforces an approved-USB-drive policy by watching WMI disk events, checking each new drive's
''' encrypted stamp file against an encrypted approved-serial list, and ejecting and hiding any
''' drive that fails. StartDetection must run before events arrive or EndDetection is called,
''' because both rely on the watcher it creates. For each event, the handler resolves the disk to a
''' drive letter and reads the first line of the TW file at its root. RunApproveProcess then checks
''' that line against the list and compares its timestamp with the file's creation time. Rejected
''' drives go through EjectUSB and LockDevice, which set bits in the machine-wide NoViewOnDrive
''' Explorer policy value; an approved drive clears that value entirely.
''' </summary>
Public Class USBWall
#Region "Declares"
    ''' <summary>
    ''' Uses the ANSI entry point; EjectUSB passes volume paths such as \\.\E: to get a handle for
    ''' DeviceIoControl.
    ''' </summary>
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Int32, ByVal dwShareMode As Int32,
        ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Int32, ByVal dwFlagsAndAttributes As Int32, ByVal hTemplateFile As IntPtr) As IntPtr

    Private Declare Function DeviceIoControl Lib "kernel32" (ByVal hDevice As IntPtr, ByVal dwIoControlCode As Int32, ByVal lpInBuffer As IntPtr, ByVal nInBufferSize As Int32,
        ByVal lpOutBuffer As IntPtr, ByVal nOutBufferSize As Int32, ByRef lpBytesReturned As Int32, ByVal lpOverlapped As IntPtr) As Int32

    ''' <summary>
    ''' Sending to this handle delivers WM_SETTINGCHANGE to every top-level window so they reread
    ''' policy settings.
    ''' </summary>
    Shared ReadOnly HWND_BROADCAST As New IntPtr(&HFFFF)
    Const WM_SETTINGCHANGE As Integer = &H1A
    ''' <summary>
    ''' Makes SendMessageTimeout give up on windows that are not responding instead of waiting out
    ''' the timeout.
    ''' </summary>
    Const SMTO_ABORTIFHUNG As Integer = &H2

    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Int32

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function SendMessageTimeout(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As String, ByVal fuFlags As UInteger, ByVal uTimeout As UInteger, ByVal lpdwResult As IntPtr) As IntPtr
    End Function

    Const INVALID_HANDLE_VALUE As Int32 = -1
    Const OPEN_EXISTING As Int32 = 3
    Const GENERIC_READ As Int32 = &H80000000
    Const GENERIC_WRITE As Int32 = &H40000000
    Const FILE_SHARE_READ As Short = &H1
    Const FILE_SHARE_WRITE As Short = &H2
    ''' <summary>
    ''' Asks the storage driver to eject the media behind the opened volume handle.
    ''' </summary>
    Const IOCTL_STORAGE_EJECT_MEDIA As Int32 = &H2D4808

    ''' <summary>
    ''' WithEvents lets NewPenDetectedInPort receive EventArrived through its Handles clause; it
    ''' stays Nothing until StartDetection runs.
    ''' </summary>
    Private WithEvents m_MediaConnectWatcher As ManagementEventWatcher
#End Region

#Region "Variables"

    Public DetectedPens As List(Of String)
    Public DeniedPens As List(Of String)
    ''' <summary>
    ''' Holds the bitmask from the most recent LockDevice call, such as 16 for E:.
    ''' </summary>
    Public DriveDword As Integer
    ''' <summary>
    ''' Driv sets this field only on a match, so an unrecognised path returns whatever the previous
    ''' call left here.
    ''' </summary>
    Public Loc As Integer
    ''' <summary>
    ''' Shared with the EjectUSB retry loop, which both sets and reads it.
    ''' </summary>
    Public succeeded As Boolean = False
    Public NumberOfDetectedDrives As Integer = 0

#End Region

    Public Sub StartDetection()
        Try
            ' Detect USB pens by setting event watchers for inserted USB devices
            Dim Query As New WqlEventQuery("SELECT * FROM __InstanceOperationEvent WITHIN 1 WHERE TargetInstance ISA 'Win32_DiskDrive'")
            m_MediaConnectWatcher = New ManagementEventWatcher
            m_MediaConnectWatcher.Query = Query
            m_MediaConnectWatcher.Start()
            Log("Detection Started")
        Catch ex As Exception
            ' The null-conditional keeps a missing inner exception from raising a second exception
            ' inside the handler.
            Log("EXCEPTION: " + ex.Message + vbCrLf + ex.InnerException?.Message)
            Return
        End Try
    End Sub

    Public Sub EndDetection()
        Log("Detection Ended")
        ' Runs before the watcher is stopped; it throws if StartDetection never created the
        ' watcher.
        RemoveRegKeys()
        m_MediaConnectWatcher.Stop()
    End Sub

    Private Sub NewPenDetectedInPort(ByVal sender As Object, ByVal e As EventArrivedEventArgs) Handles m_MediaConnectWatcher.EventArrived
        Dim path As String = "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer"
        Dim AllowAccess As Boolean = False

        Try
            'Check if device was plugged in or removed
            Dim obj As Management.ManagementBaseObject = e.NewEvent
            Dim _basetargetobj As ManagementBaseObject = CType(obj("TargetInstance"), Management.ManagementBaseObject)

            ' The event class name picks the branch: creation means plug-in, deletion means
            ' removal, and anything else (a modification) gets the same approval checks without
            ' the virtual-disk exit.
            Select Case obj.ClassPath.ClassName
                Case "__InstanceCreationEvent"
                    ' Only USB and SCSI disks are checked, so internal disks that report other
                    ' interface types are never ejected.
                    If _basetargetobj("InterfaceType") = "USB" OrElse _basetargetobj("InterfaceType") = "SCSI" Then
                        Dim strDrvLtr = GetDriveLetterFromDisk(_basetargetobj("Name"))
                        Log("Interface type = " & _basetargetobj("InterfaceType").ToString)
                        Log("Pen detected with drive letter: " & strDrvLtr.ToString)

                        ' GetDriveLetterFromDisk returns this marker for disks whose caption
                        ' contains Virtual, and those are left alone.
                        If strDrvLtr = "Virtual" Then
                            Return
                        End If

                        ' In Visual Basic an empty string compares equal to Nothing, so both a
                        ' failed lookup and a disk with no lettered partition fall through to
                        ' ProcessUSB.
                        If strDrvLtr <> Nothing Then
                            ' Reads and decrypts the first line of the TW stamp file; if the file
                            ' is missing, GetDataFromPenStamp ejects the drive and returns
                            ' Nothing, which leads to the rejection below.
                            Globals.MySerialNumber = GetDataFromPenStamp(strDrvLtr, True)
                            Log("Serial Number: " & Globals.MySerialNumber)

                            If Not Globals.MySerialNumber Is Nothing Then
                                ' Drops a trailing two-character suffix that starts with an
                                ' ampersand, for example ABC123&0 becomes ABC123; the value needs
                                ' at least two characters or Substring throws into the outer
                                ' Catch.
                                If Globals.MySerialNumber.Substring(Globals.MySerialNumber.Length - 2).Substring(0, 1) = "&" Then
                                    Globals.MySerialNumber = Globals.MySerialNumber.Substring(0, Globals.MySerialNumber.Length - 2)
                                End If
                                AllowAccess = RunApproveProcess(Globals.MySerialNumber, strDrvLtr)
                            Else
                                AllowAccess = False
                            End If
                            If AllowAccess Then
                                ' Deleting the whole NoViewOnDrive value clears the hidden bit for
                                ' every drive, not only this one.
                                Dim regStore As RegistryKey = Registry.LocalMachine.OpenSubKey(path, True)
                                Dim Testkey As String = CType(regStore.GetValue("NoViewOnDrive", Nothing), String)
                                If Not Testkey Is Nothing Then
                                    Call regStore.DeleteValue("NoViewOnDrive")
                                End If
                            End If
                            Log("Pen Approved: " & AllowAccess.ToString)
                            ' A rejected drive is ejected and hidden, and the early Return skips
                            ' nothing further here.
                            If Not AllowAccess Then
                                EjectUSB(strDrvLtr)
                                Log("Pen not approved...Ejected")
                                Return
                            End If

                            'No drive letter was found because the stick was disconnected before we could get to it.
                        Else
                            ProcessUSB()
                        End If
                    End If
                Case "__InstanceDeletionEvent"
                    ' Globals.StickPulled is set for every deletion event, before the interface
                    ' type is checked.
                    Globals.StickPulled = True
                    If _basetargetobj("InterfaceType") = "USB" OrElse _basetargetobj("InterfaceType") = "SCSI" Then
                        ' On removal, the hide mask is cleared first, then ProcessUSB re-hides
                        ' only the removable drives that are still present but not ready.
                        Dim regStore As RegistryKey = Registry.LocalMachine.OpenSubKey(path, True)
                        Dim Testkey As String = CType(regStore.GetValue("NoViewOnDrive", Nothing), String)
                        If Not Testkey Is Nothing Then
                            Call regStore.DeleteValue("NoViewOnDrive")
                        End If
                        ProcessUSB()
                    End If
                Case Else
                    ' A modification event has no virtual-disk check, so a Virtual marker here is
                    ' treated as a drive letter.
                    Dim strDrvLtr = GetDriveLetterFromDisk(_basetargetobj("Name"))
                    If strDrvLtr <> Nothing Then
                        Dim serial = GetDataFromPenStamp(strDrvLtr, True)
                        Log("Serial Number: " & serial)
                        If Not serial Is Nothing Then
                            If serial.Substring(serial.Length - 2).Substring(0, 1) = "&" Then
                                serial = serial.Substring(0, serial.Length - 2)
                            End If
                            AllowAccess = RunApproveProcess(serial, strDrvLtr)
                        Else
                            AllowAccess = False
                        End If
                        If AllowAccess Then
                            Dim regStore As RegistryKey = Registry.LocalMachine.OpenSubKey(path, True)
                            Dim Testkey As String = CType(regStore.GetValue("NoViewOnDrive", Nothing), String)
                            If Not Testkey Is Nothing Then
                                Call regStore.DeleteValue("NoViewOnDrive")
                            End If
                        End If
                        Log("Pen Approved: " & AllowAccess.ToString)
                        If Not (AllowAccess) Then
                            EjectUSB(strDrvLtr)
                        End If
                    Else
                        ProcessUSB()
                    End If
            End Select
        Catch ex As Exception
            Log("Error in Arrived: " & ex.Message & vbCrLf & ex.InnerException?.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the drive letter of a new or removed disk cannot be resolved, hiding removable
    ''' drives as a fallback.
    ''' </summary>
    Private Sub ProcessUSB() ' We did not catch the pen in port. We can only assume killing all USB Drives
        ' Task:  Find all USB Devices, and disable them.
        For Each drive As System.IO.DriveInfo In My.Computer.FileSystem.Drives
            ' The And operator evaluates both sides; only removable drives that report not ready
            ' are passed on.
            If drive.DriveType.ToString = "Removable" And drive.IsReady = False Then
                ' Turns a name such as E:\ into E:, which LockDevice turns back into E:\ before
                ' looking up its bit.
                Dim d As String = Replace(drive.Name, "\", "")
                LockDevice(d)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Approval needs both checks to pass: the decrypted stamp line must be in the approved list,
    ''' and its timestamp must match the TW file's creation time.
    ''' </summary>
    Public Function RunApproveProcess(strPenUid As String, strDriveLetter As String) As Boolean
        Dim blnAllowAccess As Boolean = False

        Try
            Log("Check serial")
            ' Check if the serial number is in approved pen list
            If Not SerialIsApproved(strPenUid) Then
                ' Returns before any stamp check, so an unlisted serial never touches the TW file
                ' timestamp.
                Return False
            End If
            Log("Serial is valid")

            'If we get to here, then the pen is in the approved list, lets check the timestamp of the pen to give it unique access
            Log("Validate stamp")
            blnAllowAccess = StampIsValid(strDriveLetter)

        Catch ex As Exception
            Log("RunApproveProcess: " & ex.Message & vbCrLf & ex.InnerException?.Message)
        End Try
        ' Any exception in either check leaves the result False, so errors deny access.
        RunApproveProcess = blnAllowAccess
    End Function

    Private Function GetDriveLetterFromDisk(ByVal DriveUID As String) As String
        Dim strDriveLetter As String = ""
        Dim isVirtualDriver As Boolean = False

        Try

            If DriveUID Is Nothing Then
                GetDriveLetterFromDisk = Nothing
                Exit Function
            End If

            ' WQL string literals treat a backslash as an escape, so \\.\PHYSICALDRIVE1 must be
            ' sent as \\\\.\\PHYSICALDRIVE1.
            DriveUID = DriveUID.Replace("\", "\\")
            Dim strHDWql As String = "SELECT Caption FROM Win32_DiskDrive WHERE DeviceId=""" & DriveUID & """"
            ' Uses the late-bound COM WMI scripting object, so ExecQuery and Caption are resolved
            ' at run time.
            Dim objList = GetObject("winmgmts:\\.\root\cimv2").ExecQuery(strHDWql)

            ' The flag is overwritten for each returned object, so the last disk's caption
            ' decides; a DeviceId normally matches only one disk.
            For Each o In objList
                If o.Caption.ToString().Contains("Virtual") Then
                    isVirtualDriver = True
                Else
                    isVirtualDriver = False
                End If
            Next

            If isVirtualDriver = False Then

                ' Walks from the physical disk to its partitions, then from each partition to its
                ' logical disks, to reach the drive letter.
                Dim partitionquery = New ObjectQuery("ASSOCIATORS OF {Win32_DiskDrive.DeviceID=""" & DriveUID & """} WHERE AssocClass = Win32_DiskDriveToDiskPartition")
                Dim partitionsearcher = New ManagementObjectSearcher(partitionquery)

                For Each partition As ManagementObject In partitionsearcher.Get()
                    Dim logicaldiskquery = New ObjectQuery("ASSOCIATORS OF {Win32_DiskPartition.DeviceID=""" & partition("DeviceID") & """} WHERE AssocClass = Win32_LogicalDiskToPartition")
                    Dim logicaldisksearcher = New ManagementObjectSearcher(logicaldiskquery)

                    For Each logicaldisk As ManagementObject In logicaldisksearcher.Get()
                        ' Keeps only the first logical disk name found, for example E:, even when
                        ' the disk has several lettered partitions.
                        If strDriveLetter = "" Then strDriveLetter = logicaldisk("Name")
                    Next
                Next


                Log("GetDriveLetterFromDisk returning: " & strDriveLetter)

                ' Returns an empty string when the disk has no lettered partition yet, which
                ' callers treat like Nothing.
                GetDriveLetterFromDisk = strDriveLetter

            Else

                GetDriveLetterFromDisk = "Virtual"
            End If

        Catch ex As Exception
            Log("EXCEPTION: " + ex.Message + vbCrLf + ex.InnerException?.Message)
            ' Returning Nothing after any WMI failure sends the caller to its ProcessUSB fallback.
            GetDriveLetterFromDisk = Nothing
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Expects a DataSet-style XML document whose /NewDataSet/Table children each hold one Base64
    ''' encrypted serial; if that node is missing, list is Nothing and the resulting exception goes
    ''' to the caller's handler.
    ''' </summary>
    Public Function SerialInApprovedList(USBXML As String, strUSBSerial As String) As Boolean
        Dim blnAllowed As Boolean = False
        Dim xmlDoc As New XmlDocument()
        xmlDoc.LoadXml(USBXML)
        Dim list As XmlNode = xmlDoc.SelectSingleNode("/NewDataSet/Table")
        Dim Serial As String

        If list.HasChildNodes() Then 'read the xml data from the node
            For i As Integer = 0 To list.ChildNodes.Count - 1
                Serial = Nothing
                ' Entries that fail to decrypt come back as Nothing and are skipped rather than
                ' stopping the scan.
                Serial = TW_Decrypt(list.ChildNodes(i).InnerText.ToString())
                If Not Serial Is Nothing Then
                    Log("SerialInApprovedList comparing: '" & Serial & "' TO '" & strUSBSerial & "'")
                    ' Upper-casing both sides makes the match case-insensitive; the first match
                    ' returns at once.
                    If String.Compare(Serial.ToUpper, strUSBSerial.ToUpper) = 0 Then
                        Return True
                    End If
                End If
            Next i
        End If
        SerialInApprovedList = blnAllowed
    End Function

    Public Function SerialIsApproved(ByVal strPenSerial As String) As Boolean
        Dim blnAllowed As Boolean = False
        Dim RegistryCloudConfigValue As RegistryValueKind
        Dim CloudConfig As String = Nothing

        Try
            RegistryCloudConfigValue = RegistryValueKind.Unknown
            ' The value is read from the root of HKEY_LOCAL_MACHINE; when it is absent, GetValue
            ' returns Nothing, which converts to 0 and sends the lookup to ReadRegistry.
            RegistryCloudConfigValue = Registry.LocalMachine.GetValue("XMLUsbPens", Nothing)
            If RegistryCloudConfigValue = 0 Then
                CloudConfig = ReadRegistry()
            Else
                CloudConfig = CStr(RegistryCloudConfigValue)
            End If

            ' The And operator evaluates both sides; an empty or missing configuration leaves the
            ' serial unapproved.
            If CloudConfig IsNot Nothing And CloudConfig <> "" Then
                blnAllowed = SerialInApprovedList(CloudConfig, strPenSerial)
            End If

            Log("SerialIsApproved: " & strPenSerial & " is approved = " & blnAllowed.ToString)
        Catch ex As Exception
            Log("EXCEPTION: " + ex.Message + vbCrLf + ex.InnerException?.Message)
            Return False
        End Try

        Return blnAllowed
    End Function

    Private Function ReadRegistry() As String
        Dim responseVal As String = Nothing

        Try
            ' Opens the 64-bit registry view explicitly, so a 32-bit process still reads the
            ' native key instead of the WOW6432Node copy.
            Dim key As RegistryKey = RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, RegistryView.Registry64).OpenSubKey("SOFTWARE\LabTech\Plugins\ThirdWall\store")
            If key IsNot Nothing Then
                ' Returns Nothing when the subkey exists but has no XMLUsbPens value.
                Return CStr(key.GetValue("XMLUsbPens"))
            End If
        Catch ex As Exception
            Log("ReadRegistry threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return Nothing
        End Try
        Return responseVal
    End Function

    ''' <summary>
    ''' Reverses the encryption used for both the stamp file and the approved list: Base64 decode,
    ''' then AES (Rijndael with the default 128-bit block) decryption in ECB mode, then ASCII text.
    ''' </summary>
    Private Function TW_Decrypt(ByVal strInput As String) As String
        'Input is a base64 encoded string.  decode then decrypt
        If strInput Is Nothing Then
            TW_Decrypt = Nothing
            Exit Function
        End If

        If strInput = "" Then
            TW_Decrypt = Nothing
            Exit Function
        End If

        ' RijndaelManaged keeps its default PKCS7 padding, so wrong key material or corrupt data
        ' usually throws and is reported as Nothing.
        Dim DESP As New RijndaelManaged
        Dim HashMD5 As New MD5CryptoServiceProvider

        Try
            ' Builds a 32-byte key from the 16-byte MD5 digest of a fixed passphrase, copied once
            ' at offset 0 and again at offset 15, so byte 15 holds the digest's first byte and
            ' byte 31 keeps its default value.
            Dim key(31) As Byte
            Dim temp = HashMD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes("YOUR_ENCRYPTION_KEY_HERE"))
            Array.Copy(temp, 0, key, 0, 16)
            Array.Copy(temp, 0, key, 15, 16)
            DESP.Key = key
            ' ECB mode needs no IV, so only the key has to match the encrypting side.
            DESP.Mode = CipherMode.ECB
            Dim DESEncrypter As ICryptoTransform = DESP.CreateDecryptor
            Dim Buffer As Byte() = Convert.FromBase64String(strInput)
            TW_Decrypt = ASCIIEncoding.ASCII.GetString(DESEncrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
        Catch ex As Exception
            ' Any failure, including invalid Base64, returns Nothing instead of throwing.
            TW_Decrypt = Nothing
        End Try
    End Function

    Private Function StampIsValid(ByVal strPenDrvLtr As String) As Boolean
        Dim blnIsValid As Boolean = False

        Try
            Log("StampIsValid")
            Dim strPenSerialFromStamp As String = Nothing
            strPenSerialFromStamp = GetDataFromPenStamp(strPenDrvLtr, False)

            ' The stamp line is split on the caret and the second field is taken as the time text
            ' to compare.
            Dim StampTime = strPenSerialFromStamp.Split("^")(1)
            If strPenSerialFromStamp = Nothing Then
                StampIsValid = False
                Exit Function
            End If

            Log("TimeDateStamp : " & strPenSerialFromStamp)
            ' The comparison value comes from the TW file's creation time on the drive, so copying
            ' the file to another drive normally changes its creation time and breaks the match.
            Dim DCreationTime As Date = My.Computer.FileSystem.GetFileInfo(strPenDrvLtr & "\TW").CreationTime
            ' The format keeps month, day and time without the year, for example 03/14 09:05:07,
            ' and must match the stamp text exactly.
            Dim DateTimeCheck = DCreationTime.ToString("MM/dd HH:mm:ss")
            Log("TimeDateStamp: " & strPenSerialFromStamp.ToString & vbTab & "DateTimeCheck: " & DateTimeCheck)

            ' An ordinal, case-sensitive string comparison; any difference in format or seconds
            ' fails validation.
            If String.Compare(StampTime.ToString, DateTimeCheck) = 0 Then
                blnIsValid = True
            End If

        Catch ex As Exception
            Log("Exception in PenIsValid: " & ex.Message & vbCrLf & ex.InnerException?.Message)
        End Try
        StampIsValid = blnIsValid
    End Function

    ''' <summary>
    ''' Both callers use this method, and only the first line of the TW file is decrypted and
    ''' returned.
    ''' </summary>
    Private Function GetDataFromPenStamp(ByVal strPenDrvLtr As String, ByVal GetSerial As Boolean) As String
        Dim strResponse As String = Nothing, RData As StreamReader
        Try

            If File.Exists(strPenDrvLtr & "\TW") Then
                RData = File.OpenText(strPenDrvLtr & "\TW")

                strResponse = TW_Decrypt(RData.ReadLine())
                RData.Close()
                RData.Dispose()
                Return strResponse
            End If

            ' A drive without a stamp file is ejected at once, and Nothing is returned so the
            ' caller also denies access.
            EjectUSB(strPenDrvLtr)

        Catch ex As Exception
            ' An exception also yields Nothing, but in that case no eject is attempted here.
            Log("Exception in GetDataFromPenStamp: " & ex.Message & vbCrLf & ex.InnerException?.Message)
        End Try

        Return Nothing
    End Function

    Private Sub EjectUSB(ByVal driveletter As String)
        Dim bytesReturned As Integer
        Dim intCounter As Integer = 0
        ' Builds a volume device path; a letter such as E gets a colon added, giving \\.\E:.
        Dim eject As String = "\\.\" & driveletter
        If Not eject.EndsWith(":") Then eject = eject & ":"
        Log("Attempting to Eject Device")

        Try
            Dim strHandle As IntPtr = CreateFile(eject, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE,
                IntPtr.Zero, OPEN_EXISTING, 0, IntPtr.Zero)

            ' Pauses 800 ms after opening the volume before the eject request is sent.
            Thread.Sleep(800)

            If CInt(strHandle) = INVALID_HANDLE_VALUE Then
                CloseHandle(strHandle)
                strHandle = Nothing

                succeeded = DeviceIoControl(strHandle, IOCTL_STORAGE_EJECT_MEDIA, IntPtr.Zero, 0, IntPtr.Zero, 0, bytesReturned, IntPtr.Zero) <> 0

                ' Retries up to 15 times, 800 ms apart, so this wait can last about 12 seconds
                ' before the fallback lock.
                Do While (succeeded = False And intCounter < 15)

                    strHandle = CreateFile(eject, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, IntPtr.Zero, OPEN_EXISTING, 0, IntPtr.Zero)
                    Thread.Sleep(800)

                    succeeded = DeviceIoControl(strHandle, IOCTL_STORAGE_EJECT_MEDIA, IntPtr.Zero, 0, IntPtr.Zero, 0, bytesReturned, IntPtr.Zero) <> 0
                    CloseHandle(strHandle)
                    strHandle = Nothing
                    intCounter += 1

                    Log("Succeeded = " & succeeded.ToString)

                    If succeeded = True Then
                        Log("Ejected = " & succeeded.ToString)
                        ' A successful eject still hides the letter, so the drive stays hidden if
                        ' it is remounted.
                        LockDevice(driveletter)
                        Exit Do
                    End If
                Loop

                Log("i = " + intCounter.ToString)


                ' After 15 failed attempts, the letter is hidden through the registry even though
                ' the media was not ejected.
                If (intCounter = 15 And succeeded = False) Then
                    Log("Backup Disable Evoked...")
                    LockDevice(driveletter)
                End If


            Else
                ' On a valid handle, one eject request is sent and its result is not checked, and
                ' the drive letter is hidden either way.
                DeviceIoControl(strHandle, IOCTL_STORAGE_EJECT_MEDIA, IntPtr.Zero, 0, IntPtr.Zero, 0, bytesReturned, IntPtr.Zero)
                CloseHandle(strHandle)
                Log("Ejected Pen ID = " & strHandle.ToString)
                LockDevice(driveletter)
            End If
        Catch ex As Exception
            Log(Reflection.MethodInfo.GetCurrentMethod.ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub LockDevice(driveletter As String)
        Log("LockDevice(" & driveletter & ")")
        Try
            Dim path As String = "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer"
            Dim regStore As RegistryKey

            driveletter = driveletter & "\"
            ' GetPathRoot of the system directory gives a root such as C:\, in the same form as
            ' the trailing-backslash letter built above.
            Dim sysDriveLetter = System.IO.Path.GetPathRoot(Environment.SystemDirectory)
            If Not sysDriveLetter = driveletter Then 'Lets not disable the system drive. If that gets disabled, we are screwed
                ' Maps the root to a single bit of the NoViewOnDrive mask, for example E:\ to 16.
                DriveDword = Driv(driveletter)
                regStore = Registry.LocalMachine.OpenSubKey(path, True)
                ' ORs the new bit into the existing mask so earlier hidden drives stay hidden, for
                ' example existing 16 (E) plus F (32) gives 48; throws into the Catch if the
                ' Explorer policies key does not exist.
                regStore.SetValue("NoViewOnDrive", DriveDword Or CInt(regStore.GetValue("NoViewOnDrive", 0)), RegistryValueKind.DWord)
            Else
                Log("System Drive Found: " & sysDriveLetter)
            End If
        Catch ex As Exception
            Log(Reflection.MethodInfo.GetCurrentMethod.ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Sets both Deny_Read and Deny_Write to 1 under two RemovableStorageDevices class keys,
    ''' creating each key when it is missing, then broadcasts a settings change.
    ''' </summary>
    Public Sub DiableWPD()
        Dim value As String
        Try
            value = "SOFTWARE\Policies\Microsoft\Windows\RemovableStorageDevices\{6AC27878-A6FA-4155-BA85-F98F491D4F33}"
            Dim accessKey As RegistryKey = Registry.LocalMachine.OpenSubKey(value, True)
            If accessKey IsNot Nothing Then
                accessKey.SetValue("Deny_Write", 1, RegistryValueKind.DWord)
                accessKey.SetValue("Deny_Read", 1, RegistryValueKind.DWord)
                accessKey.Close()
            Else
                accessKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Policies\Microsoft\Windows\RemovableStorageDevices\{6AC27878-A6FA-4155-BA85-F98F491D4F33}")
                accessKey.SetValue("Deny_Write", 1, RegistryValueKind.DWord)
                accessKey.SetValue("Deny_Read", 1, RegistryValueKind.DWord)
                accessKey.Close()
            End If
            value = "SOFTWARE\Policies\Microsoft\Windows\RemovableStorageDevices\{F33FDC04-D1AC-4E8E-9A30-19BBD4B108AE}"
            accessKey = Registry.LocalMachine.OpenSubKey(value, True)
            If accessKey IsNot Nothing Then
                accessKey.SetValue("Deny_Write", 1, RegistryValueKind.DWord)
                accessKey.SetValue("Deny_Read", 1, RegistryValueKind.DWord)
                accessKey.Close()
            Else
                accessKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Policies\Microsoft\Windows\RemovableStorageDevices\{F33FDC04-D1AC-4E8E-9A30-19BBD4B108AE}")
                accessKey.SetValue("Deny_Write", 1, RegistryValueKind.DWord)
                accessKey.SetValue("Deny_Read", 1, RegistryValueKind.DWord)
                accessKey.Close()
            End If

            ' Each window gets at most 100 ms, and hung windows are skipped, so the broadcast
            ' cannot block the service for long.
            SendMessageTimeout(HWND_BROADCAST, WM_SETTINGCHANGE, IntPtr.Zero, Nothing, SMTO_ABORTIFHUNG, 100, IntPtr.Zero)

        Catch ex As Exception
            Log(ex.Message)
        End Try
    End Sub

    Public Sub RemoveRegKeys()
        Try
            ' Raises and catches its own exception, so the only effect is writing that message to
            ' the log.
            Throw New EventLogReadingException("An exception has occurred.")

        Catch ex As Exception
            Log(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one line per call to a text log under the Windows temp folder, prefixed with the
    ''' assembly version and the current time.
    ''' </summary>
    Public Sub Log(ByVal Message As String)
        Dim objWriter As System.IO.StreamWriter = Nothing
        Try

            objWriter = New System.IO.StreamWriter(Environment.ExpandEnvironmentVariables("%windir%\temp\USBlog.txt"), True)
            objWriter.WriteLine(Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString + " " + Now() + vbTab + " - " + Message + ":::")
            ' Once the file passes 900000 bytes it is renamed to USBlogOld.txt, replacing any
            ' earlier copy, so at most two log files are kept.
            If objWriter.BaseStream.Length > 900000 Then
                objWriter.Close()
                If File.Exists(Environment.ExpandEnvironmentVariables("%windir%\temp\USBlogOld.txt")) Then
                    File.Delete(Environment.ExpandEnvironmentVariables("%windir%\temp\USBlogOld.txt"))
                End If
                File.Move(Environment.ExpandEnvironmentVariables("%windir%\temp\USBlog.txt"), Environment.ExpandEnvironmentVariables("%windir%\temp\USBlogOld.txt"))
            Else
                objWriter.Close()
            End If
            objWriter = Nothing
        Catch ex As Exception

        Finally
            Try
                If objWriter IsNot Nothing Then objWriter.Close()
            Catch exx As Exception
            End Try
        End Try
        Return
    End Sub

    ''' <summary>
    ''' Maps a drive root such as E:\ to its NoViewOnDrive bit by doubling from B:\ at 2 to Z:\ at
    ''' 33554432; the input must keep the trailing backslash and be upper case to match.
    ''' </summary>
    Function Driv(ByVal Drive As String) As Integer

        If Drive = "A:\" Then
            Loc = 0
        ElseIf Drive = "B:\" Then
            Loc = 2
        ElseIf Drive = "C:\" Then
            Loc = 4
        ElseIf Drive = "D:\" Then
            Loc = 8
        ElseIf Drive = "E:\" Then
            Loc = 16
        ElseIf Drive = "F:\" Then
            Loc = 32
        ElseIf Drive = "G:\" Then
            Loc = 64
        ElseIf Drive = "H:\" Then
            Loc = 128
        ElseIf Drive = "I:\" Then
            Loc = 256
        ElseIf Drive = "J:\" Then
            Loc = 512
        ElseIf Drive = "K:\" Then
            Loc = 1024
        ElseIf Drive = "L:\" Then
            Loc = 2048
        ElseIf Drive = "M:\" Then
            Loc = 4096
        ElseIf Drive = "N:\" Then
            Loc = 8192
        ElseIf Drive = "O:\" Then
            Loc = 16384
        ElseIf Drive = "P:\" Then
            Loc = 32768
        ElseIf Drive = "Q:\" Then
            Loc = 65536
        ElseIf Drive = "R:\" Then
            Loc = 131072
        ElseIf Drive = "S:\" Then
            Loc = 262144
        ElseIf Drive = "T:\" Then
            Loc = 524288
        ElseIf Drive = "U:\" Then
            Loc = 1048576
        ElseIf Drive = "V:\" Then
            Loc = 2097152
        ElseIf Drive = "W:\" Then
            Loc = 4194304
        ElseIf Drive = "X:\" Then
            Loc = 8388608
        ElseIf Drive = "Y:\" Then
            Loc = 16777216
        ElseIf Drive = "Z:\" Then
            Loc = 33554432
        End If
        Return Loc
    End Function
End Class
