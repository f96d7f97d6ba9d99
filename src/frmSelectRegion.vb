''' <summary>
''' Lets the user move and resize a small window over the screen to mark a rectangle for the caller.
''' Moves are applied on mouse release: MouseDown records the press point, and MouseUp shifts the
''' form by the offset or, for the grip picture box, resizes it by that offset. Every mouse move
''' keeps the form on the screen holding its top-left corner. OK stores the form's bounds and sets
''' globBoolRegionSelectedOK; Cancel empties the rectangle. Setting globBoolHighlightOnly before
''' Load turns the form into a bare red-framed marker.
''' </summary>
Public Class frmSelectRegion
    Private boolMouseDown As Boolean = False
    Private ptDragStart As Point = New Point(0, 0)
    Private boolMouseDownResize As Boolean = False
    Private ptResizeStart As Point

    Public globRectResult As Rectangle
    Public globBoolRegionSelectedOK As Boolean = False
    Public globBoolHighlightOnly As Boolean = False

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub


    Private Sub frmSelectRegion_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.CenterToScreen()

        ptResizeStart = New Point(Me.Width, Me.Height)

        ' CenterToScreen ran at the designer size, so the shrunk 200 by 75 form keeps that
        ' top-left corner rather than being centred.
        Me.Size = New Size(200, 75)
        ' Mono leaves the bottom-anchored buttons and grip below the smaller client area: they are put back at its bottom.
        btn_OK.Top = Me.ClientSize.Height - btn_OK.Height
        btn_Cancel.Top = btn_OK.Top
        pb_Resize.Top = Me.ClientSize.Height - pb_Resize.Height

        ' Highlight mode drops every control, so no buttons or grip remain; the inset panel leaves
        ' a 3-pixel red frame and stretches with the form.
        If globBoolHighlightOnly = True Then
            Me.Controls.Clear()
            Me.BackColor = Color.Red

            Dim labelDark = New Panel
            labelDark.Width = Me.Width - 6
            labelDark.Height = Me.Height - 6
            labelDark.Top = 3
            labelDark.Left = 3
            labelDark.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            labelDark.BackColor = Color.Magenta
            Me.Controls.Add(labelDark)

        End If
    End Sub

    Private Sub frmSelectRegion_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown, lbl_Instructions.MouseDown, pb_Resize.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Left Then

            ' Coordinates are relative to the control pressed, so resize and drag each keep their
            ' own start point.
            If sender Is pb_Resize Then
                boolMouseDownResize = True
                ptResizeStart = e.Location
            Else
                boolMouseDown = True
                ptDragStart = e.Location
            End If
        End If

    End Sub

    Private Sub frmSelectRegion_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove, lbl_Instructions.MouseMove, pb_Resize.MouseMove
        ' Re-arms the flag whenever the left button is held, so a release still acts as a drag or
        ' resize.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If sender Is pb_Resize Then
                boolMouseDownResize = True
            Else
                boolMouseDown = True
            End If
        End If

        ' Clamps against the monitor containing the form's top-left corner.
        Dim rectScreen = Screen.FromPoint(Me.Location).Bounds

        If Me.Left + Me.Width > rectScreen.X + rectScreen.Width Then
            Me.Left = rectScreen.X + rectScreen.Width - Me.Width
        End If
        If Me.Top < rectScreen.Y Then
            Me.Top = rectScreen.Y
        End If
        If Me.Top + Me.Height > rectScreen.Y + rectScreen.Height Then
            Me.Top = rectScreen.Y + rectScreen.Height - Me.Height
        End If
        If Me.Left + Me.Width > rectScreen.X + rectScreen.Width Then
            Me.Left = rectScreen.Width - Me.Width
        End If
        If Me.Left < rectScreen.X Then
            Me.Left = rectScreen.X
        End If

        ' A form larger than the screen is pinned to its origin and shrunk to fit.
        If Me.Height > rectScreen.Height Then
            Me.Top = rectScreen.Y
            Me.Height = rectScreen.Height
        End If
        If Me.Width > rectScreen.Width Then
            Me.Left = rectScreen.X
            Me.Width = rectScreen.Width
        End If
    End Sub

    Private Sub frmSelectRegion_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp, lbl_Instructions.MouseUp, pb_Resize.MouseUp
        Dim intLabelLeft As Integer

        If sender Is pb_Resize Then
            If boolMouseDownResize = True Then
                ' Grows by the grip offset: width 200, press at (5,5), release at (45,25) gives
                ' 240 by 95.
                Me.Width = Me.Size.Width + (e.Location.X - ptResizeStart.X)
                Me.Height = Me.Size.Height + (e.Location.Y - ptResizeStart.Y)

                ' Keeps the instructions centred across the form and just above mid-height,
                ' clamped to the left edge when the label is wider than the form.
                lbl_Instructions.Top = CInt(Me.Height / 2 - lbl_Instructions.Height - 5)
                intLabelLeft = CInt(Me.Width / 2 - lbl_Instructions.Width / 2)
                If intLabelLeft < 0 Then
                    intLabelLeft = 0
                End If
                lbl_Instructions.Left = intLabelLeft

                Application.DoEvents()
                boolMouseDownResize = False
                Exit Sub
            End If
        End If

        If boolMouseDown = True Then
            ' Moves by the press-to-release offset: location (100,100), press (20,10), release
            ' (50,40) gives (130,130).
            Dim ptNewLocation As New Point(CType(Me.Location + CType(e.Location - CType(ptDragStart, Size), Size), Size))
            Me.Location = ptNewLocation
            boolMouseDown = False
        End If
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        globRectResult = New Rectangle
        Me.Close()
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        globBoolRegionSelectedOK = True

        ' Outer bounds of the form in screen coordinates.
        globRectResult = New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)
        Me.Close()
    End Sub

    Private Sub pb_Resize_MouseEnter(sender As Object, e As EventArgs) Handles pb_Resize.MouseEnter
        Me.Cursor = Cursors.SizeNWSE
    End Sub

    Private Sub pb_Resize_MouseLeave(sender As Object, e As EventArgs) Handles pb_Resize.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub


End Class
