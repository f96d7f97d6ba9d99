Imports System.Windows.Forms

Public Class CutomToolStripMenuRenderer
    Inherits ToolStripProfessionalRenderer

    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Disabled items skip the base background drawing, so no hover or selection highlight is
    ''' painted for them, while enabled items keep the professional renderer's default look.
    ''' </summary>
    Protected Overrides Sub OnRenderMenuItemBackground(e As ToolStripItemRenderEventArgs)
        If e.Item.Enabled = True Then
            MyBase.OnRenderMenuItemBackground(e)
        End If
    End Sub
    ''' <summary>
    ''' Same rule for toolbar buttons.
    ''' </summary>
    Protected Overrides Sub OnRenderButtonBackground(e As ToolStripItemRenderEventArgs)
        If e.Item.Enabled = True Then
            MyBase.OnRenderButtonBackground(e)
        End If
    End Sub
End Class
