''' <summary>
''' Process-wide shared fields: two serial-number strings starting empty, one flag starting False.
''' </summary>
Module Globals
    Public USBSerialNumber As String = ""
    Public MySerialNumber As String = ""
    Public StickPulled As Boolean = False
End Module
