''' <summary>
''' Creates a black panel inside the given parent and scales it to the preview's aspect ratio,
''' filling the parent as far as that ratio allows. An inner fill panel hosts a flat button that the
''' user can drag and resize by its edges within that panel. MouseDown sets the moving or resizing
''' flag and the grab point, MouseMove applies the change clamped to the parent, and MouseUp ends it
''' and raises ResizeEnd after a resize. When built with a second window, this window subscribes to
''' that window's ResizeEnd and, for MajorView, copies its button's new size and shift. A grab-bar
''' picture box in the button's corner resizes the button with the second window's button ratio.
''' </summary>
Public Class VideoPreviewWindow
    Inherits Panel
    ''' <summary>
    ''' Button location at mouse-down; MouseUp subtracts the final location from it to build the
    ''' ResizeEnd offset.
    ''' </summary>
    Dim ptStartLocation As Point
    Dim sStartSize As Size
    Dim boolMoving As Boolean
    ''' <summary>
    ''' Pointer position inside the button at mouse-down; MouseMove measures each drag or resize
    ''' step from it.
    ''' </summary>
    Dim ptGrab As Point
    ''' <summary>
    ''' Toggled on every MouseMove while dragging, so the button is relocated on only every second
    ''' event.
    ''' </summary>
    Dim boolSkipMove As Boolean
    Dim boolResizing As Boolean
    ''' <summary>
    ''' Button size at the start of a resize; right and bottom edges add the pointer offset to it,
    ''' because the button's left and top, and so e.X and e.Y's origin, stay fixed for those edges.
    ''' </summary>
    Dim sGrabSize As Size
    Dim ptLastMouseLocation As Point
    Public globBoolMouseIsInLeftEdge As Boolean 'When true, the mouse pointer is in the left sizeable edge
    Public globBoolMouseIsInRightEdge As Boolean 'When true, the mouse pointer is in the right sizeable edge
    Public globBoolMouseIsInTopEdge As Boolean 'When true, the mouse pointer is in the top sizeable edge
    Public globBoolMouseIsInBottomEdge As Boolean 'When true, the mouse pointer is in the bottom sizeable edge
    ''' <summary>
    ''' Set to MoveAndResize in the constructor; Move disables edge detection and resizing, Resize
    ''' disables dragging.
    ''' </summary>
    Private enuMovable As MoveOrResize
    ''' <summary>
    ''' Docked to fill this panel; it hosts the resizer button, shows the paused image, and its
    ''' handle is what PreviewHandle returns.
    ''' </summary>
    Dim pnlAddControlsToHere As New Panel
    Private _type As PreviewType = PreviewType.None
    ''' <summary>
    ''' The window whose button this one mirrors; MajorView needs it, since the default size, the
    ''' grab bar and ResizeEnd mirroring all read its sizes.
    ''' </summary>
    Private vpwSecondForPiP As VideoPreviewWindow = Nothing
    Private WithEvents btn_Resizer As New CustomButton()
    Private WithEvents pb_GrabBar As New PictureBox
    ''' <summary>
    ''' Starts at MinValue so the very first press can never be taken as the second half of a double
    ''' click.
    ''' </summary>
    Private timeDoubleClickLastClick As DateTime = DateTime.MinValue

    ''' <summary>
    ''' pnlParent must not be Nothing; the optional second window is what this instance will follow
    ''' on ResizeEnd.
    ''' </summary>
    Public Sub New(ByVal pnlParent As Panel, ByVal intPreviewWidth As Integer, ByVal intPreviewHeight As Integer, Optional ByVal vpwSecondForPIPx As VideoPreviewWindow = Nothing)
        MyBase.New()
        ' Must happen before SetPreviewSize below, which reads Me.Parent's width and height.
        pnlParent.Controls.Add(Me)
        vpwSecondForPiP = vpwSecondForPIPx
        Me.Top = 0
        Me.Left = 0
        Me.BackColor = Color.Black
        pnlAddControlsToHere.BackColor = Color.Black
        pnlAddControlsToHere.Dock = DockStyle.Fill
        pnlAddControlsToHere.BringToFront()
        Me.Controls.Add(pnlAddControlsToHere) 'Add this internal panel to the VideoPreview
        Me.SetPreviewSize(intPreviewWidth, intPreviewHeight)
        boolMoving = False
        boolResizing = False
        boolSkipMove = False
        ptGrab = Point.Empty
        globBoolMouseIsInLeftEdge = False
        globBoolMouseIsInLeftEdge = False
        globBoolMouseIsInRightEdge = False
        globBoolMouseIsInTopEdge = False
        globBoolMouseIsInBottomEdge = False
        enuMovable = MoveOrResize.MoveAndResize

        btn_Resizer.Visible = False
        btn_Resizer.FlatAppearance.BorderColor = Color.White
        btn_Resizer.FlatStyle = FlatStyle.Flat
        btn_Resizer.Location = New Point(0, 0)
        btn_Resizer.TabStop = False
        pnlAddControlsToHere.Controls.Add(btn_Resizer)
        ' _type is still None here, so this call changes nothing; SetType repeats it once a type
        ' is given.
        subSetResizerDefaultPositionAndSize()

        pb_GrabBar.SizeMode = PictureBoxSizeMode.StretchImage
        pb_GrabBar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        pb_GrabBar.Image = My.Resources.ResizeGrip
        ' Parenting the grab bar to the button and anchoring it bottom-right keeps it in the
        ' button's corner as the button is resized.
        pb_GrabBar.Parent = btn_Resizer
        pb_GrabBar.Top = btn_Resizer.Height - pb_GrabBar.Height - 0
        pb_GrabBar.Left = btn_Resizer.Width - pb_GrabBar.Width - 0
        pb_GrabBar.BringToFront()
        pb_GrabBar.BackColor = Color.Transparent
        ' Stays hidden until the default layout shows it for MajorView.
        pb_GrabBar.Visible = False
        If vpwSecondForPiP IsNot Nothing Then
            ' Resizing the second window's button then updates this window's button through
            ' vpwSecond_ResizeEnd.
            AddHandler vpwSecondForPiP.ResizeEnd, AddressOf vpwSecond_ResizeEnd
        End If
    End Sub

    ''' <summary>
    ''' None hides the button; any other type shows it and resets it to its default size and place.
    ''' </summary>
    Public Sub SetType(ByVal typeX As PreviewType)
        _type = typeX
        If typeX = PreviewType.None Then
            btn_Resizer.Visible = False
        Else
            btn_Resizer.Visible = True
            subSetResizerDefaultPositionAndSize()
        End If
    End Sub

    Public Sub ShowPausedImage_NLR()
        ' Image.FromFile keeps the file locked while the image is in use; the one shown before is released.
        If pnlAddControlsToHere.BackgroundImage IsNot Nothing Then pnlAddControlsToHere.BackgroundImage.Dispose()
        ' The path is built from shared constants; Bitmap.FromFile throws if that file cannot be
        ' read.
        pnlAddControlsToHere.BackgroundImage = Bitmap.FromFile(funcPathCombine(cPathPlayerAssets, cFileClipboardPaused, "", "", "", "", ""))
        pnlAddControlsToHere.BackgroundImageLayout = ImageLayout.Zoom
    End Sub

    ''' <summary>
    ''' A preview no larger than 32 pixels in either dimension leaves size and position unchanged.
    ''' </summary>
    Public Sub SetPreviewSize(ByVal intPreviewWidth As Integer, ByVal intPreviewHeight As Integer)
        'Only when intPreviewWidth and intPreviewHeight are larger than 32x32
        If intPreviewWidth > 32 Then
            If intPreviewHeight > 32 Then
                ' A preview that fits is scaled up to the largest size of its ratio that fits,
                ' then centred on the other axis.
                If intPreviewWidth <= Me.Parent.Width AndAlso intPreviewHeight <= Me.Parent.Height Then
                    Dim intW As Integer = Me.Parent.Width
                    Dim intH As Integer = Me.Parent.Height
                    ' Uses floating-point division so the ratio isn't truncated. Example: parent
                    ' 800x600, preview 640x360 gives 600*1.78=1067 > 800, so the width branch sets
                    ' 800x450 with Top 75; a 300x400 preview gives 450 <= 800, so 450x600 with
                    ' Left 175.
                    If (intH * (intPreviewWidth / intPreviewHeight)) <= intW Then
                        Me.Height = intH
                        Me.Width = CInt(intH * (intPreviewWidth / intPreviewHeight))
                        Me.Top = 0
                        Me.Left = CInt((intW - Me.Width) / 2)
                        Exit Sub
                    End If
                    Me.Width = intW
                    Me.Height = CInt(intW * (intPreviewHeight / intPreviewWidth))
                    Me.Left = 0
                    Me.Top = CInt((intH - Me.Height) / 2)
                    Exit Sub
                End If
                'Adjust the size of the preview if the video is larger than the parent panel
                If intPreviewWidth > Me.Parent.Width Then
                    Me.Left = 0
                    Me.Width = Me.Parent.Width
                    Me.Height = CInt(Me.Width * (intPreviewHeight / intPreviewWidth))
                    Me.Top = CInt((Me.Parent.Height - Me.Height) / 2)
                    ' Carrying the reduced size forward lets the height check see the height left
                    ' after the width fit, with the ratio unchanged.
                    intPreviewWidth = Me.Width
                    intPreviewHeight = Me.Height
                End If
                ' Example: parent 800x600, preview 1000x2000: the width fit gives 800x1600 with
                ' Top -500; here the height fit turns that into 300x600 at Top 0, Left 250.
                If intPreviewHeight > Me.Parent.Height Then
                    Me.Top = 0
                    Me.Height = Me.Parent.Height
                    Me.Width = CInt(Me.Height * (intPreviewWidth / intPreviewHeight))
                    Me.Left = CInt((Me.Parent.Width - Me.Width) / 2)
                End If
            End If
        End If
    End Sub 'SetPreviewSize

    ''' <summary>
    ''' Only for a non-None type: the button is 160 wide, sized to the second window's ratio for
    ''' MajorView or the inner panel's otherwise, and placed 10 px from the inner panel's
    ''' bottom-right.
    ''' </summary>
    Public Sub subSetResizerDefaultPositionAndSize()
        If _type <> PreviewType.None Then
            btn_Resizer.BackColor = cCOLORAppMainStandard
            pb_GrabBar.BackColor = btn_Resizer.BackColor
            btn_Resizer.Width = 160
            If _type = PreviewType.MajorView Then
                btn_Resizer.Text = "PiP"
                pb_GrabBar.Visible = True
                ' Needs a second window with a nonzero width.
                btn_Resizer.Height = CInt(btn_Resizer.Width * (vpwSecondForPiP.Height / vpwSecondForPiP.Width))
            Else 'Same aspect ratio as the panel
                btn_Resizer.Height = CInt(btn_Resizer.Width * (pnlAddControlsToHere.Height / pnlAddControlsToHere.Width))
            End If
            ' Example: inner panel 800x450 and its own ratio give height 90, Top 450-90-10=350 and
            ' Left 800-160-10=630.
            btn_Resizer.Top = pnlAddControlsToHere.Height - btn_Resizer.Height - 10
            btn_Resizer.Left = pnlAddControlsToHere.Width - btn_Resizer.Width - 10
            ' Matching hover and press colours keep the flat button from changing colour when
            ' pointed at or pressed.
            btn_Resizer.FlatAppearance.MouseOverBackColor = btn_Resizer.BackColor
            btn_Resizer.FlatAppearance.MouseDownBackColor = btn_Resizer.BackColor
        End If
    End Sub 'subSetResizerDefaultPositionAndSize

    Public ReadOnly Property PreviewHandle() As Integer
        Get
            ' Reading Handle creates the inner panel's window handle if it does not exist yet.
            Return pnlAddControlsToHere.Handle.ToInt32
        End Get
    End Property

    ''' <summary>
    ''' Marks each edge flag true when the point, in the control's own coordinates, lies within 5 px
    ''' of that edge; with Move only, the flags keep their old values.
    ''' </summary>
    Private Sub SetResizerPointer(ByVal ctrlTriggerRender As Control, ByVal ptMiddleGrab As Point)
        If enuMovable <> MoveOrResize.Move Then
            ' Example: width 160 and X=157 gives |157-160|=3, so the right flag is true and the
            ' left one false.
            globBoolMouseIsInLeftEdge = (Math.Abs(ptMiddleGrab.X) > 5) = False
            globBoolMouseIsInRightEdge = (Math.Abs(ptMiddleGrab.X - ctrlTriggerRender.Width) > 5) = False
            globBoolMouseIsInTopEdge = (Math.Abs(ptMiddleGrab.Y) > 5) = False
            globBoolMouseIsInBottomEdge = (Math.Abs(ptMiddleGrab.Y - ctrlTriggerRender.Height) > 5) = False
        End If
    End Sub 'SetResizerPointer

    ''' <summary>
    ''' Left is tested before right and top before bottom, so a corner always gets the matching
    ''' diagonal cursor.
    ''' </summary>
    Private Sub SetControlsPointer(ByVal ctrlDontTriggerRender As Control)
        If enuMovable <> MoveOrResize.Move Then
            If globBoolMouseIsInLeftEdge Then
                If globBoolMouseIsInTopEdge Then
                    'upleft-downright
                    ctrlDontTriggerRender.Cursor = Cursors.SizeNWSE
                ElseIf globBoolMouseIsInBottomEdge Then
                    'upright-downleft
                    ctrlDontTriggerRender.Cursor = Cursors.SizeNESW
                Else
                    'left-right
                    ctrlDontTriggerRender.Cursor = Cursors.SizeWE
                End If
            ElseIf globBoolMouseIsInRightEdge Then
                If globBoolMouseIsInTopEdge Then
                    'upright-downleft
                    ctrlDontTriggerRender.Cursor = Cursors.SizeNESW
                ElseIf globBoolMouseIsInBottomEdge Then
                    'upleft-downright
                    ctrlDontTriggerRender.Cursor = Cursors.SizeNWSE
                Else
                    'left-right
                    ctrlDontTriggerRender.Cursor = Cursors.SizeWE
                End If
            ElseIf globBoolMouseIsInTopEdge OrElse globBoolMouseIsInBottomEdge Then
                'up-down
                ctrlDontTriggerRender.Cursor = Cursors.SizeNS
            Else
                ' Pointer away from every edge, so the ordinary arrow is shown.
                ctrlDontTriggerRender.Cursor = Cursors.Default
            End If
        End If
    End Sub 'SetControlsPointer

    ''' <summary>
    ''' Ignored while a drag is already running; the edge flags set by the last hover MouseMove
    ''' decide between resize and move.
    ''' </summary>
    Private Sub btn_Resizer_MouseDown(ByVal sender As Control, ByVal e As MouseEventArgs) Handles btn_Resizer.MouseDown
        If boolMoving = False Then
            If boolResizing = False AndAlso _type <> PreviewType.None Then
                ' Two presses within 500 ms reset the button; the time is stored on every press,
                ' so a third quick press resets it again.
                If _type = PreviewType.MajorView Then 'Double click restores the default position and size
                    Dim timeNow As DateTime = DateTime.Now
                    Dim tsSinceLastClick As TimeSpan = timeNow - timeDoubleClickLastClick
                    If tsSinceLastClick.TotalMilliseconds <= 500.0 Then
                        subSetResizerDefaultPositionAndSize()
                    End If
                    timeDoubleClickLastClick = Date.Now
                End If
                ' Resizing wins over moving whenever the pointer was hovering near an edge when
                ' pressed.
                If enuMovable <> MoveOrResize.Move AndAlso _
                   (globBoolMouseIsInRightEdge OrElse globBoolMouseIsInLeftEdge OrElse globBoolMouseIsInTopEdge OrElse globBoolMouseIsInBottomEdge) Then
                    boolResizing = True
                    sGrabSize = sender.Size
                ElseIf enuMovable <> MoveOrResize.Resize Then
                    Dim boolPerformAction As Boolean = True
                    If _type = PreviewType.MajorView Then
                        ' The 20x20 bottom-right corner is left to the grab bar, so a press there
                        ' starts no move.
                        If e.Location.X >= (sender.Width - 20) AndAlso _
                           e.Location.Y >= (sender.Height - 20) Then
                            'Mouse pointer is on the bottom right corner (grab bar)
                            boolPerformAction = False
                        End If
                    End If
                    If boolPerformAction Then
                        boolMoving = True
                        sender.Cursor = Cursors.SizeAll
                    End If
                End If
                ' Stored for every accepted press, even when neither flag was set, so MouseUp
                ' always has a start location.
                ptStartLocation = sender.Location
                sStartSize = sender.Size
                ptGrab = New Point(e.X, e.Y)
                ' Capturing the mouse keeps MouseMove and MouseUp arriving here while the pointer
                ' is outside the button.
                sender.Capture = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A PiP button gets no hover edge detection and no resizing; it reacts only while a move is
    ''' running.
    ''' </summary>
    Private Sub btn_Resizer_MouseMove(ByVal sender As Control, ByVal e As MouseEventArgs) Handles btn_Resizer.MouseMove
        ptLastMouseLocation = e.Location
        If _type <> PreviewType.PiP OrElse boolMoving Then
            ' While idle, hovering updates the edge flags and the cursor that the next press will
            ' use.
            If boolResizing = False AndAlso boolMoving = False Then
                SetResizerPointer(sender, New Point(e.X, e.Y))
                SetControlsPointer(sender)
            End If
            If boolResizing Then
                Dim intWidth As Integer = sender.Width
                Dim intHeight As Integer = sender.Height
                Dim intTop As Integer = sender.Top
                Dim intLeft As Integer = sender.Left
                ' Left and top edges move the button's origin, so the offset from ptGrab is
                ' applied to the current size and position. Example: ptGrab.X=2, e.X=-8 grows the
                ' width by 10 and moves Left back 10.
                If globBoolMouseIsInLeftEdge Then
                    If globBoolMouseIsInTopEdge Then
                        intWidth = sender.Width - (e.X - ptGrab.X)
                        intLeft = sender.Left + (e.X - ptGrab.X)
                        intHeight = sender.Height - (e.Y - ptGrab.Y)
                        intTop = sender.Top + (e.Y - ptGrab.Y)
                    ElseIf globBoolMouseIsInBottomEdge Then
                        intWidth = sender.Width - (e.X - ptGrab.X)
                        intLeft = sender.Left + (e.X - ptGrab.X)
                        intHeight = (e.Y - ptGrab.Y) + sGrabSize.Height
                    Else
                        intWidth = sender.Width - (e.X - ptGrab.X)
                        intLeft = sender.Left + (e.X - ptGrab.X)
                    End If
                ElseIf globBoolMouseIsInRightEdge Then
                    If globBoolMouseIsInTopEdge Then
                        ' Example: sGrabSize.Width 160, ptGrab.X 158, e.X 178 gives a width of
                        ' 180.
                        intWidth = (e.X - ptGrab.X) + sGrabSize.Width
                        intHeight = sender.Height - (e.Y - ptGrab.Y)
                        intTop = sender.Top + (e.Y - ptGrab.Y)
                    ElseIf globBoolMouseIsInBottomEdge Then
                        intWidth = (e.X - ptGrab.X) + sGrabSize.Width
                        intHeight = (e.Y - ptGrab.Y) + sGrabSize.Height
                    Else
                        intWidth = (e.X - ptGrab.X) + sGrabSize.Width
                    End If
                ElseIf globBoolMouseIsInTopEdge Then
                    intHeight = sender.Height - (e.Y - ptGrab.Y)
                    intTop = sender.Top + (e.Y - ptGrab.Y)
                ElseIf globBoolMouseIsInBottomEdge Then
                    intHeight = (e.Y - ptGrab.Y) + sGrabSize.Height
                Else
                    ' With no edge flag set there is nothing to resize, so the resize ends through
                    ' MouseUp, which also raises ResizeEnd.
                    btn_Resizer_MouseUp(sender, e)
                    Exit Sub
                End If
                ' Enforces a 20 px minimum, keeping the current Top so the shrink doesn't drag the
                ' button downward.
                If intHeight < 20 Then
                    intHeight = 20
                    intTop = sender.Top
                End If
                If intWidth < 20 Then
                    intLeft = sender.Left
                    intWidth = 20
                End If
                ' Limits the bottom edge to the parent's height.
                If intHeight + intTop > sender.Parent.Height Then
                    intHeight = sender.Parent.Height - intTop
                    intTop = sender.Top
                End If
                ' A left or top edge pushed past the parent keeps the current size, so that edge
                ' stops at the parent instead of growing the button.
                If intLeft < 0 Then
                    intLeft = 0
                    intWidth = sender.Width
                End If
                If intTop < 0 Then
                    intTop = 0
                    intHeight = sender.Height
                End If
                If intLeft + intWidth > sender.Parent.Width Then
                    intWidth = sender.Parent.Width - intLeft
                    intLeft = sender.Left
                End If
                sender.Width = intWidth
                sender.Left = intLeft
                sender.Height = intHeight
                sender.Top = intTop
                Exit Sub
            End If
            ' Dragging keeps the grab point under the pointer: because e is relative to the
            ' button, its offset from ptGrab is added to the current location.
            If boolMoving Then
                boolSkipMove = (boolSkipMove = False)
                If Not boolSkipMove Then
                    ' Example: ptGrab (40,30), e (55,22) and Left 100, Top 200 give a new location
                    ' of (115,192).
                    Dim intX As Integer = (e.X - ptGrab.X) + sender.Left
                    Dim intY As Integer = (e.Y - ptGrab.Y) + sender.Top
                    ' Right and bottom limits are applied before left and top, so a button larger
                    ' than the parent ends at 0.
                    If intX + sender.Width > sender.Parent.Width Then
                        intX = sender.Parent.Width - sender.Width
                    End If
                    If intY + sender.Height > sender.Parent.Height Then
                        intY = sender.Parent.Height - sender.Height
                    End If
                    If intX < 0 Then
                        intX = 0
                    End If
                    If intY < 0 Then
                        intY = 0
                    End If
                    sender.Location = New Point(intX, intY)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ptDifferenceInPosition is start minus end location, positive when the button moved left or
    ''' up; szNew is the final size.
    ''' </summary>
    Public Event ResizeEnd(ByVal ptDifferenceInPosition As Point, ByVal szNew As Size)

    ''' <summary>
    ''' Ends any drag; ResizeEnd is raised only after a resize, not after a move.
    ''' </summary>
    Private Sub btn_Resizer_MouseUp(ByVal sender As Control, ByVal e As MouseEventArgs) Handles btn_Resizer.MouseUp
        ' Example: start (630,350) and end (600,340) give an offset of (30,10).
        If boolResizing Then
            Dim ptDifferenceOfLocation As New Point
            ptDifferenceOfLocation.X = ptStartLocation.X - sender.Location.X
            ptDifferenceOfLocation.Y = ptStartLocation.Y - sender.Location.Y
            RaiseEvent ResizeEnd(ptDifferenceOfLocation, sender.Size)
        End If
        boolResizing = False
        boolMoving = False
        sender.Capture = False
        ptLastMouseLocation = e.Location
        ' Restores the cursor that matches the edge flags left from the last hover.
        SetControlsPointer(sender)
    End Sub

    ''' <summary>
    ''' Leaving the button ends any move or resize without raising ResizeEnd.
    ''' </summary>
    Private Sub btn_Resizer_MouseLeave(ByVal sender As Control, ByVal e As EventArgs) Handles btn_Resizer.MouseLeave
        boolResizing = False
        boolMoving = False
        sender.Capture = False
        SetControlsPointer(sender)
    End Sub

    ''' <summary>
    ''' A Point in Tag marks an active grab and holds the press position in grab-bar coordinates.
    ''' </summary>
    Private Sub pb_GrabBar_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pb_GrabBar.MouseDown
        If e.Button = MouseButtons.Left Then
            pb_GrabBar.Tag = e.Location
        End If
    End Sub

    Private Sub pb_GrabBar_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pb_GrabBar.MouseEnter
        Me.Cursor = Cursors.SizeNWSE
    End Sub

    ''' <summary>
    ''' Clearing the Tag ends a grab once the pointer leaves the grab bar.
    ''' </summary>
    Private Sub pb_GrabBar_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pb_GrabBar.MouseLeave
        Me.Cursor = Cursors.Default
        pb_GrabBar.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Horizontal drag sets the new width; the height follows the second window's button ratio, so
    ''' the second window is required.
    ''' </summary>
    Private Sub pb_GrabBar_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pb_GrabBar.MouseMove
        Me.Cursor = Cursors.SizeNWSE
        Dim ptGrabStart As Point
        Dim intDeltaX, intNewWidth, intNewHeight As Integer
        Dim decRatio As Decimal
        If TypeOf pb_GrabBar.Tag Is Point Then
            ptGrabStart = CType(pb_GrabBar.Tag, Point)
            ' The anchored grab bar moves with the growing corner, so each delta from the stored
            ' press point is a step, not a running total.
            intDeltaX = ptGrabStart.X - e.Location.X
            intNewWidth = btn_Resizer.Width - intDeltaX
            'Keep the aspect ratio of the second window's resizer
            decRatio = CDec(vpwSecondForPiP.btn_Resizer.Height / vpwSecondForPiP.btn_Resizer.Width)
            intNewHeight = CInt(intNewWidth * decRatio)
            ' The change is dropped unless both sides stay at least 20 px and the button stays
            ' inside the inner panel.
            If intNewWidth >= 20 AndAlso intNewHeight >= 20 Then
                If btn_Resizer.Left + intNewWidth <= pnlAddControlsToHere.Width Then
                    If btn_Resizer.Top + intNewHeight <= pnlAddControlsToHere.Height Then
                        btn_Resizer.Width = intNewWidth
                        btn_Resizer.Height = intNewHeight
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub pb_GrabBar_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pb_GrabBar.MouseUp
        Me.Cursor = Cursors.Default
        pb_GrabBar.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Only MajorView draws; it outlines eight white 6x6 handles at the corners and edge midpoints.
    ''' </summary>
    Public Sub btn_Resizer_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles btn_Resizer.Paint
        Try
            If _type = PreviewType.PiP Then
                Return
            End If
            If _type <> PreviewType.MajorView Then
                Return
            End If
            'Draw the size handles at the corners and in the middle of each edge
            Dim intHandleSize As Integer = 6
            ' Example: a 160x90 button puts the middle-left handle at y=45-3=42 and the right
            ' column at x=160-6-1=153.
            Dim intHalfHandle As Integer = CInt(Int(intHandleSize / 2))
            Dim penHandle As New Pen(Color.White)
            e.Graphics.DrawRectangle(penHandle, 1, 1, intHandleSize, intHandleSize)
            e.Graphics.DrawRectangle(penHandle, 1, CInt(Int(btn_Resizer.Height / 2)) - intHalfHandle, intHandleSize, intHandleSize)
            e.Graphics.DrawRectangle(penHandle, 1, btn_Resizer.Height - intHandleSize - 1, intHandleSize, intHandleSize)
            e.Graphics.DrawRectangle(penHandle, CInt(Int(btn_Resizer.Width / 2)) - intHalfHandle, 1, intHandleSize, intHandleSize)
            e.Graphics.DrawRectangle(penHandle, CInt(Int(btn_Resizer.Width / 2)) - intHalfHandle, btn_Resizer.Height - intHandleSize - 1, intHandleSize, intHandleSize)
            e.Graphics.DrawRectangle(penHandle, btn_Resizer.Width - intHandleSize - 1, 1, intHandleSize, intHandleSize)
            e.Graphics.DrawRectangle(penHandle, btn_Resizer.Width - intHandleSize - 1, CInt(Int(btn_Resizer.Height / 2)) - intHalfHandle, intHandleSize, intHandleSize)
            e.Graphics.DrawRectangle(penHandle, btn_Resizer.Width - intHandleSize - 1, btn_Resizer.Height - intHandleSize - 1, intHandleSize, intHandleSize)
            penHandle.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles the second window's ResizeEnd; only MajorView reacts, copying the new size and shift
    ''' and keeping the button inside the inner panel.
    ''' </summary>
    Public Sub vpwSecond_ResizeEnd(ByVal ptDifferenceLocation As Point, ByVal szNew As Size)
        If _type = PreviewType.MajorView Then
            btn_Resizer.Size = szNew
            If btn_Resizer.Height > pnlAddControlsToHere.Height Then
                btn_Resizer.Height = pnlAddControlsToHere.Height
                btn_Resizer.Width = CInt(pnlAddControlsToHere.Height * (szNew.Width / szNew.Height))
            End If
            If btn_Resizer.Width > pnlAddControlsToHere.Width Then
                btn_Resizer.Width = pnlAddControlsToHere.Width
                btn_Resizer.Height = CInt(pnlAddControlsToHere.Width * (szNew.Height / szNew.Width))
            End If
            ' The offset is start minus end, so subtracting it moves this button the same way.
            ' Example: X=30 moves it 30 px left.
            btn_Resizer.Left -= ptDifferenceLocation.X
            btn_Resizer.Top -= ptDifferenceLocation.Y
            ' Right and bottom limits come before left and top, so a button as large as the panel
            ' ends at 0,0.
            If btn_Resizer.Left + btn_Resizer.Width > pnlAddControlsToHere.Width Then
                btn_Resizer.Left = pnlAddControlsToHere.Width - btn_Resizer.Width
            End If
            If btn_Resizer.Top + btn_Resizer.Height > pnlAddControlsToHere.Height Then
                btn_Resizer.Top = pnlAddControlsToHere.Height - btn_Resizer.Height
            End If
            If btn_Resizer.Left < 0 Then
                btn_Resizer.Left = 0
            End If
            If btn_Resizer.Top < 0 Then
                btn_Resizer.Top = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Move allows only dragging, Resize only edge resizing, MoveAndResize both.
    ''' </summary>
    Public Enum MoveOrResize As Integer
        Move = 0
        Resize = 1
        MoveAndResize = 2
    End Enum
End Class 'VideoPreviewWindow
