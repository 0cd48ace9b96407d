Partial Public Class ReportInstaller
	''' <summary>
	''' Public and parameterless, so it can be created without arguments.
	''' </summary>
	Public Sub New()
	End Sub
End Class
