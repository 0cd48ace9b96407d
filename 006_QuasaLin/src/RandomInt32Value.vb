''' <summary>
''' Builds a signed 32-bit integer from four cryptographically random bytes, with a new generator on
''' each call.
''' </summary>
Public Class RandomInt32Value
    Public Function GetRandomInt() As Int32
        Dim randomNumber As Byte() = New Byte(3) {}
        Using gen As New Security.Cryptography.RNGCryptoServiceProvider()
            gen.GetBytes(randomNumber)
        End Using
        ' The result can be any Int32 value, including negative numbers.
        Return BitConverter.ToInt32(randomNumber, 0)
    End Function
End Class
