Partial Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ComputerPolicyException28 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException29 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException30 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException31 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException32 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException33 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComputerPolicyException34 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException35 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException36 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException37 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException38 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException39 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException40 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException41 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComputerPolicyException42 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException43 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException44 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException45 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException46 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException47 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException48 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents btnIsolate As System.Windows.Forms.Button
    Friend WithEvents ComputerPolicyException49 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents btnLockout As System.Windows.Forms.Button
    Friend WithEvents btnScreensaver As System.Windows.Forms.Button
    Friend WithEvents btnAnnihilate As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnIsolateImages As System.Windows.Forms.ImageList
    Friend WithEvents btnLockoutImages As System.Windows.Forms.ImageList
    Friend WithEvents btnScreensaveImages As System.Windows.Forms.ImageList
    Friend WithEvents btnAnnihilateImages As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
