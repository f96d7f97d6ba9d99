Imports System.Windows.Forms

Public Class CustomButton
    Inherits Button

    Public Sub New()
        MyBase.New()
        Me.UseVisualStyleBackColor = True
    End Sub

    ''' <summary>
    ''' Runs on every repaint outside the designer. When the button is disabled, it sets a darker
    ''' back color and draws the text again in ForeColor over the base painting. Otherwise it
    ''' restores the lighter color.
    ''' </summary>
    Public Overridable Sub Me_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If Not Me.DesignMode Then
            If Not Me.Enabled Then
                Me.BackColor = Color.FromArgb(74, 71, 82)


                TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, Me.ClientRectangle, Me.ForeColor)
            Else
                Me.BackColor = Color.FromArgb(96, 92, 107)

            End If

        End If

    End Sub
End Class
