' Declares a delegate type for subroutines that take a single Button.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Delegate Sub subDoButtonClick_Delegate(btnX As Button)

End Class
