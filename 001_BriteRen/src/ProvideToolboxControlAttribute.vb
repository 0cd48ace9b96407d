''' <summary>
''' Names a control for the Visual Studio toolbox. It has no role at run time.
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=False)>
Friend NotInheritable Class ProvideToolboxControlAttribute
    Inherits Attribute

    Public ReadOnly Property Name As String
    Public ReadOnly Property IsWpfControls As Boolean

    Public Sub New(name As String, isWpfControls As Boolean)
        Me.Name = name
        Me.IsWpfControls = isWpfControls
    End Sub
End Class
