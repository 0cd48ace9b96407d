Partial Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents ComputerPolicyException1 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException2 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException3 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException4 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException5 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents ComputerPolicyException6 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException7 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException8 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException9 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException10 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException11 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException12 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException13 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents ComputerPolicyException14 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException15 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException16 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException17 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException18 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException19 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents ComputerPolicyException20 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException21 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException22 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException23 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException24 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException25 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents ComputerPolicyException26 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException27 As BriteRen.Policy.Except.Control.ComputerPolicyException
End Class
