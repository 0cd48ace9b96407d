Partial Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl
#Region " Windows Form Designer generated code "
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PolicyControl30 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PanelApplicationSecurity As System.Windows.Forms.Panel
    Friend WithEvents PolicyControl29 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl27 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents DateTimePicker26 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton26c As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26b As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26a As System.Windows.Forms.RadioButton
    Friend WithEvents PolicyControl26 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl41 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl25 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl24 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl23 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl22 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl21 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PanelOSSecurity As System.Windows.Forms.Panel
    Friend WithEvents PolicyControl16 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl15 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl14 As BriteRen.Policy.Toggle.Control.PolicyControl
#End Region
End Class
