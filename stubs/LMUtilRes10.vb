' Stand-in for the host's LMUtilRes10 controls, which are not here: LMPathBox is a plain TextBox.
Namespace LMUtilRes10

    Public Class LMPathBox
        Inherits System.Windows.Forms.TextBox
    End Class

End Namespace
