Imports System.Security.Cryptography
Imports System.IO

Namespace TWMath
''' <summary>
''' Wraps AES so short strings can be stored as Base64 text and read back; every failure is logged
''' and reported as an empty string instead of an exception.
''' </summary>
Friend Class TextConvert
    Implements IDisposable

    Protected Property IsSingleInstance As Boolean
    Protected Property AESalg As Aes

    Public Sub New()
        ' Created here and released by Dispose; ReadString and CreateString each build their own
        ' provider per call.
        AESalg = Aes.Create
        IsSingleInstance = True
    End Sub

#Region "String Operations"
    ''' <summary>
    ''' Expects "IV,ciphertext", both Base64, plus the Base64 key used by CreateString. A missing
    ''' comma, bad Base64, a wrong key or bad padding all land in the Catch and give "".
    ''' </summary>
    Protected Friend Function ReadString(ByVal TargetString As String, ByVal KeyString As String) As String
        ' Characterize error condition as zero length returned string.
        Dim NewString As String = String.Empty
        If String.IsNullOrEmpty(TargetString) Then
            Logevent("ReadString can't read empty string.")
            Return String.Empty
        End If
        Try
            ' Get Base64 encoded strings and convert them back to String or Byte arrays.
            Dim CypherArray As String() = TargetString.Split(",")
            Dim IVByteArray As Byte() = Base64StringToByte(CypherArray(0))
            Dim TargetEncoded As Byte() = Base64StringToByte(CypherArray(1))

            Using MyAES As New AesCryptoServiceProvider()
                ' Get source key, IV initialization vector from encoded input.
                MyAES.Key = Base64StringToByte(KeyString)
                ' The IV must be 16 bytes (the AES block size), or this setter throws.
                MyAES.IV = IVByteArray
                Dim MyDecryptor As ICryptoTransform = MyAES.CreateDecryptor(MyAES.Key, MyAES.IV)
                ' Decrypt to produce the initial string.
                Using TW_InputStream As New MemoryStream(TargetEncoded)
                    Using TW_OutputStream As New CryptoStream(TW_InputStream, MyDecryptor, CryptoStreamMode.Read)
                        Using TW_InputReader As New StreamReader(TW_OutputStream)
                            NewString = TW_InputReader.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using
        Catch
            Logevent("ReadString can not be read")
            ' NewString is still empty here, so callers cannot tell a failed read from empty
            ' input.
            Exit Try
            ' Characterize error condition here.
        End Try

        Return NewString
    End Function

    Protected Friend Function CreateString(ByVal SourceString As String, ByVal KeyString As String) As String
        ' Characterize error condition as zero length returned string.
        Dim newString As String = String.Empty
        Dim endArray As Byte() = Nothing
        If String.IsNullOrEmpty(SourceString) Then
            Logevent("CreateString received empty string")
            Return newString
        End If
        Try
            ' Create an AES algorithm
            Using MyAES As New AesCryptoServiceProvider()

                ' The key must decode to 16, 24 or 32 bytes, or the setter throws and "" is
                ' returned.
                If Not String.IsNullOrEmpty(KeyString) Then
                    ' Use the supplied key.
                    MyAES.Key = Base64StringToByte(KeyString)
                Else
                    ' Create encryption parameters. These values should be completely random to
                    ' increase the difficulty of brute-force cryptanalysis.
                    MyAES.GenerateKey()
                End If
                ' A new IV on every call means the same text and key give different output each
                ' time. The IV is therefore written into the result.
                MyAES.GenerateIV()

                ' Create encryptor.
                Dim MyEncryptor As ICryptoTransform = MyAES.CreateEncryptor(MyAES.Key, MyAES.IV)
                ' Create Encrypted Output Stream
                Dim TW_OutputStream As New MemoryStream()
                Using TW_CryptoStream As New CryptoStream(TW_OutputStream, MyEncryptor, CryptoStreamMode.Write)
                    Using TW_InputWriter As New StreamWriter(TW_CryptoStream)
                        TW_InputWriter.Write(SourceString)
                    End Using
                End Using
                ' Read only after both Usings close: closing flushes the writer and makes
                ' CryptoStream write the final padded block. A 5-character ASCII string pads to 16
                ' bytes, which is 24 Base64 characters.
                endArray = TW_OutputStream.ToArray()
                ' Without a supplied key the result is the ciphertext alone. With one it is
                ' "IV,ciphertext", e.g. 24 + 1 + 24 = 49 characters for a 5-character input.
                If String.IsNullOrEmpty(KeyString) Then
                    ' Convert byte array to Base64 String
                    newString = ByteToBase64String(endArray)
                Else
                    newString = ByteToBase64String(MyAES.IV) & "," & ByteToBase64String(endArray)
                End If
            End Using

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            Exit Try
        End Try

        Return newString
    End Function
#End Region

#Region "Conversion functions"
    ''' <summary>
    ''' Throws if input is Nothing, because input.Length is read.
    ''' </summary>
    Public Function ByteToBase64String(ByVal input As Byte()) As String
        Dim encoded As String = Convert.ToBase64String(input, 0, input.Length)
        Return encoded
    End Function

    ''' <summary>
    ''' Throws FormatException on text that is not valid Base64.
    ''' </summary>
    Public Function Base64StringToByte(ByVal input As String) As Byte()
        Dim decoded As Byte() = Convert.FromBase64String(input)
        Return decoded
    End Function
#End Region

#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The disposedValue flag makes repeated Dispose calls no-ops.
        If Not Me.disposedValue Then
            If disposing Then
                If AESalg IsNot Nothing Then AESalg.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
End Namespace
