''' <summary>The outcome of ucLocationScreen.validateTextField: whether the text passes, and why not.</summary>
Public Class FieldValidationResponse
    Public Property PassFail As Boolean
    Public Property Reason As String
End Class
