''' <summary>
''' Skinned pop-up that rises at the bottom right of the screen's working area, stays a while and
''' sinks away again. The skin's key colour is left out of the window, the close bitmap sits on
''' the skin, and title and text are drawn in their rectangles.
''' </summary>
Public Class TaskBarNotifier
    Inherits Form

    ''' <summary>
    ''' States run Hidden, Appearing, Visible, Disappearing and back to Hidden. Show can send any
    ''' state to Appearing, and with ReShowOnMouseOver the timer turns Disappearing back into
    ''' Appearing.
    ''' </summary>
    Private Enum TaskbarStates
        Hidden = 0
        Appearing = 1
        Visible = 2
        Disappearing = 3
    End Enum

    Private _BackgroundBitmap As Bitmap
    Private _CloseBitmap As Bitmap
    Private _CloseLocation As Point
    Private _TitleText As String = ""
    Private _ContentText As String = ""
    Private _State As TaskbarStates = TaskbarStates.Hidden
    ''' <summary>
    ''' How much of the window stands above the bottom of the working area, from 0 to 1.
    ''' </summary>
    Private _Shown As Double = 0
    Private _TimeToShow As Integer
    Private _TimeToStay As Integer
    Private _TimeToHide As Integer
    ''' <summary>
    ''' Tick count at which the stay began. The Visible state compares it with TimeToStay and moves
    ''' it forward while the mouse keeps the pop-up up.
    ''' </summary>
    Private _StayedSince As Integer
    ''' <summary>
    ''' Tick count of the previous step, so each step moves the window by the time really passed and
    ''' not by the nominal interval.
    ''' </summary>
    Private _LastTick As Integer
    Private _MouseOverPopup As Boolean = False
    Private _MouseOverTitle As Boolean = False
    Private _MouseOverText As Boolean = False
    Private WithEvents _Timer As New Timer

    Public Property TitleRectangle As Rectangle
    Public Property TextRectangle As Rectangle
    Public Property NormalTitleColor As Color = Color.Black
    Public Property HoverTitleColor As Color = Color.Black
    Public Property NormalContentColor As Color = Color.Black
    Public Property HoverContentColor As Color = Color.Black
    Public Property CloseButtonClickEnabled As Boolean = True
    Public Property TitleClickEnabled As Boolean = False
    Public Property TextClickEnabled As Boolean = False
    Public Property DrawTextFocusRect As Boolean = False
    Public Property KeepVisibleOnMouseOver As Boolean = True
    Public Property ReShowOnMouseOver As Boolean = False

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.Manual
        ' Painting is done here and double buffered, since every mouse move invalidates the whole
        ' window.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        _Timer.Interval = 10
    End Sub

    ''' <summary>
    ''' Showing the pop-up does not take focus from the window the user is working in.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

#Region "Skin"

    ''' <summary>
    ''' The window takes the bitmap's size, and its pixels of the key colour are cut out of it.
    ''' </summary>
    Public Sub SetBackgroundBitmap(ByVal image As Image, ByVal transparencyColor As Color)
        ' The region starts empty and gets only the runs that are not the key colour, so a skin
        ' made only of the key colour leaves no visible window.
        Dim shape As New Region(Rectangle.Empty)
        Dim x As Integer
        Dim y As Integer
        Dim xStart As Integer

        _BackgroundBitmap = New Bitmap(image)
        Me.Size = _BackgroundBitmap.Size
        For y = 0 To _BackgroundBitmap.Height - 1
            x = 0
            Do While x < _BackgroundBitmap.Width
                ' Each row is read as alternating runs: key-colour pixels are skipped, and the run
                ' of other pixels after them becomes a rectangle one pixel high. For example, a
                ' row K K A A A K adds x 2, width 3. ToArgb compares alpha too, so a pixel must
                ' match the key in all four channels.
                Do While x < _BackgroundBitmap.Width AndAlso _BackgroundBitmap.GetPixel(x, y).ToArgb = transparencyColor.ToArgb
                    x += 1
                Loop
                xStart = x
                Do While x < _BackgroundBitmap.Width AndAlso _BackgroundBitmap.GetPixel(x, y).ToArgb <> transparencyColor.ToArgb
                    x += 1
                Loop
                ' x equals xStart only when the row ends in key-colour pixels, and then there is
                ' nothing to add.
                If x > xStart Then shape.Union(New Rectangle(xStart, y, x - xStart, 1))
            Loop
        Next
        ' The region gives the form its shape: outside it nothing is drawn and mouse input goes to
        ' what lies beneath.
        Me.Region = shape
    End Sub

    Public Sub SetCloseBitmap(ByVal image As Image, ByVal transparencyColor As Color, ByVal position As Point)
        _CloseBitmap = New Bitmap(image)
        _CloseBitmap.MakeTransparent(transparencyColor)
        _CloseLocation = position
    End Sub

    Private ReadOnly Property CloseRectangle As Rectangle
        Get
            ' With no close bitmap the rectangle is empty and contains no point, so clicks never
            ' close the pop-up.
            If _CloseBitmap Is Nothing Then Return Rectangle.Empty
            Return New Rectangle(_CloseLocation, _CloseBitmap.Size)
        End Get
    End Property

#End Region

#Region "Show / Hide"

    ''' <summary>
    ''' Times are in milliseconds: rising, staying, sinking. A call while the pop-up is up shows the
    ''' new texts and starts its stay again.
    ''' </summary>
    Public Overloads Sub Show(ByVal strTitle As String, ByVal strContent As String, ByVal nTimeToShow As Integer, ByVal nTimeToStay As Integer, ByVal nTimeToHide As Integer)
        _TitleText = strTitle
        _ContentText = strContent
        _TimeToShow = nTimeToShow
        _TimeToStay = nTimeToStay
        _TimeToHide = nTimeToHide
        Me.Text = strTitle

        ' From Hidden the window starts fully below the working area. In any other state it rises
        ' from where it is: called while sinking at 0.4 it climbs on from 0.4. While Visible,
        ' _Shown is already 1, so the next tick returns to Visible and the stay starts over.
        If _State = TaskbarStates.Hidden Then
            _Shown = 0
            PlaceWindow()
            MyBase.Show()
        End If
        _State = TaskbarStates.Appearing
        ' Without this the first step would count all the time since the timer last ran.
        _LastTick = Environment.TickCount
        _Timer.Start()
        Me.Invalidate()
    End Sub

    Private Sub PlaceWindow()
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' The top edge sits the shown part above the working area's bottom: with a height of 120
        ' and _Shown 0.5 it is 60 pixels up, and the rest hangs below.
        Me.Location = New Point(area.Right - Me.Width, area.Bottom - CInt(Me.Height * _Shown))
    End Sub

    Private Sub HideNotifier()
        _Timer.Stop()
        _State = TaskbarStates.Hidden
        _Shown = 0
        MyBase.Hide()
    End Sub

    Private Sub _Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _Timer.Tick
        Dim now As Integer = Environment.TickCount
        Dim elapsed As Integer = now - _LastTick
        _LastTick = now

        Select Case _State
            Case TaskbarStates.Appearing
                ' A time of zero or less shows the pop-up at once and avoids a division by zero.
                ' With 500 ms and 10 ms steps each tick adds 0.02, about 50 ticks in all.
                _Shown = If(_TimeToShow <= 0, 1, Math.Min(1, _Shown + elapsed / _TimeToShow))
                If _Shown >= 1 Then
                    _State = TaskbarStates.Visible
                    _StayedSince = now
                End If
            Case TaskbarStates.Visible
                ' While the mouse is over the pop-up the stay restarts on every tick, so the full
                ' stay time runs again after the mouse leaves.
                If KeepVisibleOnMouseOver And _MouseOverPopup Then
                    _StayedSince = now
                ElseIf now - _StayedSince >= _TimeToStay Then
                    _State = TaskbarStates.Disappearing
                End If
            Case TaskbarStates.Disappearing
                ' Rising again starts from the current height; _Shown is not reset.
                If ReShowOnMouseOver And _MouseOverPopup Then
                    _State = TaskbarStates.Appearing
                Else
                    _Shown = If(_TimeToHide <= 0, 0, Math.Max(0, _Shown - elapsed / _TimeToHide))
                    If _Shown <= 0 Then
                        HideNotifier()
                        ' The window is hidden, so it is not placed again.
                        Exit Sub
                    End If
                End If
        End Select
        PlaceWindow()
    End Sub

#End Region

#Region "Drawing and mouse"

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        If _BackgroundBitmap Is Nothing Then
            MyBase.OnPaintBackground(e)
        Else
            e.Graphics.DrawImage(_BackgroundBitmap, 0, 0, _BackgroundBitmap.Width, _BackgroundBitmap.Height)
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Text is centred both ways in its rectangle and cut at a word with an ellipsis when it
        ' does not fit.
        Dim format As New StringFormat
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center
        format.Trimming = StringTrimming.EllipsisWord

        If _CloseBitmap IsNot Nothing Then e.Graphics.DrawImage(_CloseBitmap, CloseRectangle)
        Using titleFont As New Font(Me.Font, FontStyle.Bold), titleBrush As New SolidBrush(If(_MouseOverTitle, HoverTitleColor, NormalTitleColor))
            e.Graphics.DrawString(_TitleText, titleFont, titleBrush, TitleRectangle, format)
        End Using
        Using textBrush As New SolidBrush(If(_MouseOverText, HoverContentColor, NormalContentColor))
            e.Graphics.DrawString(_ContentText, Me.Font, textBrush, TextRectangle, format)
        End Using
        If DrawTextFocusRect And _MouseOverText Then ControlPaint.DrawFocusRectangle(e.Graphics, TextRectangle)
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        _MouseOverPopup = True
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        _MouseOverPopup = False
        ' All hover flags are cleared and the window repainted, so both texts go back to their
        ' normal colours.
        _MouseOverTitle = False
        _MouseOverText = False
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        _MouseOverPopup = True
        _MouseOverTitle = TitleRectangle.Contains(e.Location)
        _MouseOverText = TextRectangle.Contains(e.Location)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' The pop-up closes on a release inside the close bitmap's rectangle, and only while that
        ' is enabled.
        If CloseButtonClickEnabled And CloseRectangle.Contains(e.Location) Then HideNotifier()
    End Sub

#End Region

End Class
