' Draws a custom window frame on this form: a header band with optional gradient, image and text,
' a gradient client background, optional inner panels and lines, and a one-pixel outline. All
' settings come from _BorderDetails. OnCreateControl and RefreshControl convert its colours into
' cached pens and colours, and the Paint handler reads those caches in a fixed back-to-front
' order. WndProc turns a 5-pixel band along each edge into native resize areas, and mouse handlers
' move the form by dragging its header. The header buttons are placed right to left, close first,
' each reading the visibility of the ones placed before it.
Imports System.ComponentModel

Public Class BorderForm

#Region "Constants"
    ''' <summary>
    ''' Standard Windows hit-test codes. WndProc returns the edge and corner codes from WM_NCHITTEST
    ''' so Windows performs the resize itself.
    ''' </summary>
    Private Const HTCAPTION As Int32 = 2
    Private Const HTLEFT As Int32 = 10
    Private Const HTRIGHT As Int32 = 11
    Private Const HTTOP As Int32 = 12
    Private Const HTTOPLEFT As Int32 = 13
    Private Const HTTOPRIGHT As Int32 = 14
    Private Const HTBOTTOM As Int32 = 15
    Private Const HTBOTTOMLEFT As Int32 = 16
    Private Const HTBOTTOMRIGHT As Int32 = 17
    ''' <summary>
    ''' Message id of the non-client hit test, the only message WndProc answers itself.
    ''' </summary>
    Private Const WM_NCHITTEST As Int32 = &H84
    ''' <summary>
    ''' Indices into _HeaderButtonIcons.Images, three per button for the normal, hover and pressed
    ''' states. The max button adds 6 when maximized, so MAX_NORMAL_IMG 18 + 6 = 24 =
    ''' NORMAL_NORMAL_IMG, and the restore images keep the same three-state layout.
    ''' </summary>
    Private Const Collapse_NORMAL_IMG As Int32 = 0
    Private Const Collapse_OVER_IMG As Int32 = 1
    Private Const Collapse_DOWN_IMG As Int32 = 2
    Private Const Activation_NORMAL_IMG As Int32 = 12
    Private Const Activation_OVER_IMG As Int32 = 13
    Private Const Activation_DOWN_IMG As Int32 = 14
    Private Const CLOSE_NORMAL_IMG As Int32 = 15
    Private Const CLOSE_OVER_IMG As Int32 = 16
    Private Const CLOSE_DOWN_IMG As Int32 = 17
    Private Const MAX_NORMAL_IMG As Int32 = 18
    Private Const MAX_OVER_IMG As Int32 = 19
    Private Const MAX_DOWN_IMG As Int32 = 20
    Private Const MIN_NORMAL_IMG As Int32 = 21
    Private Const MIN_OVER_IMG As Int32 = 22
    Private Const MIN_DOWN_IMG As Int32 = 23
    Private Const NORMAL_NORMAL_IMG As Int32 = 24
    Private Const NORMAL_OVER_IMG As Int32 = 25
    Private Const NORMAL_DOWN_IMG As Int32 = 26
    ''' <summary>
    ''' Every button image is drawn at this size, and BUTTON_WIDTH plus ButtonGap is the horizontal
    ''' step between neighbouring header buttons.
    ''' </summary>
    Private Const BUTTON_WIDTH As Int32 = 17
    Private Const BUTTON_HEIGHT As Int32 = 19

    ''' <summary>
    ''' Painting origin. With both values zero, all outline and inner-line coordinates are measured
    ''' from the form's top-left pixel.
    ''' </summary>
    Private Const _PLeft As Int32 = 0
    Private Const _PTop As Int32 = 0
    ''' <summary>
    ''' Index of the last pixel column and row, refreshed by SetMyBounds at the start of each paint.
    ''' For example, a form 300 wide gives _PWidth 299, the x at which the right outline is drawn.
    ''' </summary>
    Private _PWidth As Int32 = Me.Width - 1
    Private _PHeight As Int32 = Me.Height - 1
    ''' <summary>
    ''' Height of the band above the client area for the current paint. It is the header height when
    ''' the header is shown; otherwise it is the inner width plus one for a top outline. The panel
    ''' and inner-line routines read it after the Paint handler sets it.
    ''' </summary>
    Private _PHeadHeight As Int32 = 0
#End Region

#Region "Enumeration"
    ''' <summary>
    ''' Selects where PaintHeaderImage puts the header image, which in turn decides whether
    ''' PaintHeaderText shifts and narrows the text.
    ''' </summary>
    Public Enum HeaderAlignmentType
        Left = 0
        Center = 1
        Right = 2
    End Enum
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Source of every layout and colour setting. OnCreateControl subscribes to its change events.
    ''' </summary>
    Private _BorderDetails As New bfBorderDetClass
    Private _ContainerControls As New ContainerControls
    ''' <summary>
    ''' Pen and colours converted through ColorUtilities.GetColor, built once in OnCreateControl and
    ''' rebuilt in RefreshControl, so painting never converts colours itself.
    ''' </summary>
    Private _BorderPen As Pen
    Private _HeaderColorBegin As Color
    Private _HeaderColorCenter As Color
    Private _HeaderColorEnd As Color
    Private _BGColorBegin As Color
    Private _BGColorCenter As Color
    Private _BGColorEnd As Color
    Private _HeaderImage As Image
    Private _HeaderImageAlign As HeaderAlignmentType = HeaderAlignmentType.Left
    ''' <summary>
    ''' Form bounds recorded by the constructor and again at the end of every paint, exposed through
    ''' OpenRectangle.
    ''' </summary>
    Private _CreationRectangle As New Rectangle
    ''' <summary>
    ''' Opacity applied while the header is dragged. The DragOpacity setter keeps it between 0.01
    ''' and 1.
    ''' </summary>
    Private _DragOpacity As Double = 1
    ''' <summary>
    ''' When False, WndProc hands every message to the base class, which turns off the edge-resize
    ''' bands.
    ''' </summary>
    Private _AllowResizing As Boolean = True
    Private _HasCloseBeenAdded As Boolean = False
    Private _HasCollapseBeenAdded As Boolean = False
#End Region

#Region "Events"
    Public Event HeaderDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event HeaderClick(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised on mouse-up over the activation button, with the coordinates moved from button space
    ''' into form client space.
    ''' </summary>
    Public Event ActivationClick(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Event ActivationMenuOpened(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ActivationMenuClosed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
    Public Event ClosePressed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MaxPressed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MinPressed(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Properties"
    Public Property AllowResizing() As Boolean
        Get
            Return _AllowResizing
        End Get
        Set(ByVal Value As Boolean)
            _AllowResizing = Value
        End Set
    End Property

    Public Property DragOpacity() As Double
        Get
            Return _DragOpacity
        End Get
        Set(ByVal value As Double)
            ' An equal value is ignored. Otherwise the value is clamped, so 1.5 is stored as 1 and
            ' 0 as 0.01, which keeps the form from becoming fully transparent while dragged.
            If Not value.Equals(_DragOpacity) Then
                If value < 0.01 Then
                    value = 0.01
                End If
                If value > 1 Then
                    value = 1
                End If
                _DragOpacity = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' The converter and Content serialization make the designer write out the members of the
    ''' nested settings object rather than the object itself. The setter replaces the object and
    ''' repaints.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(BorderDetailConverter)), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute _
    (System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property BorderDetails() As bfBorderDetClass
        Get
            Return _BorderDetails
        End Get
        Set(ByVal Value As bfBorderDetClass)
            _BorderDetails = Value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Layout area for child controls. It starts from the form size minus Padding, then drops a
    ''' pixel per visible outline, the inner line, the inner panel widths and the header. Example
    ''' with no padding: a 200x150 form, all outlines, InnerBorderWidth 4, InnerBorder on, left,
    ''' right and bottom panels, and header 24 gives Rectangle(6, 25, 188, 119).
    ''' </summary>
    Public Overrides ReadOnly Property DisplayRectangle() As System.Drawing.Rectangle
        Get
            Dim _MyLeft, _MyWidth, _MyTop, _MyHeight As Int32
            Dim _Padding As Padding = Padding
            _MyLeft = _Padding.Left
            _MyTop = _Padding.Top
            _MyHeight = Height - (_Padding.Bottom + _Padding.Top)
            _MyWidth = Width - (_Padding.Right + _Padding.Left)

            If _BorderDetails.BorderLines.ShowLeftOutLine = True Then
                _MyLeft += 1
                _MyWidth -= 1
            End If
            If _BorderDetails.BorderLines.ShowTopOutLine = True Then
                _MyTop += 1
                _MyHeight -= 1
            End If
            If _BorderDetails.BorderLines.ShowRightOutLine = True Then
                _MyWidth -= 1
            End If
            If _BorderDetails.BorderLines.ShowBottomOutLine = True Then
                _MyHeight -= 1
            End If

            ' The inner line and the panels count only when InnerBorderWidth is positive, so a
            ' width of zero ignores InnerBorder and every panel flag here.
            If _BorderDetails.InnerBorderWidth > 0 Then
                If _BorderDetails.BorderLines.InnerBorder = True Then
                    _MyTop += 1
                    _MyHeight -= 2
                    _MyLeft += 1
                    _MyWidth -= 2
                End If
                If _BorderDetails.BorderLines.InnerPanelShowLeft = True Then
                    _MyLeft += _BorderDetails.InnerBorderWidth
                    _MyWidth -= _BorderDetails.InnerBorderWidth
                End If
                If _BorderDetails.BorderLines.InnerPanelShowRight = True Then
                    _MyWidth -= _BorderDetails.InnerBorderWidth
                End If
                If _BorderDetails.BorderLines.InnerPanelShowBottom = True Then
                    _MyHeight -= _BorderDetails.InnerBorderWidth
                End If
            End If

            If _BorderDetails.DisplayHeader = True Then
                _MyTop += _BorderDetails.HeaderDetails.HeaderHeight
                _MyHeight -= _BorderDetails.HeaderDetails.HeaderHeight
                ' The outline pixel added above is given back when a header is shown and the inner
                ' width is positive. With the outline and inner line both on, the top therefore
                ' ends at header height plus one.
                If _BorderDetails.BorderLines.ShowTopOutLine = True And _
                _BorderDetails.InnerBorderWidth > 0 Then
                    _MyTop -= 1
                    _MyHeight += 1
                End If
            ElseIf _BorderDetails.InnerBorderWidth > 0 Then
                _MyTop += _BorderDetails.InnerBorderWidth
                _MyHeight -= _BorderDetails.InnerBorderWidth
            End If

            Return New Rectangle(_MyLeft, _MyTop, _MyWidth, _MyHeight)
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the property grid. It is kept up to date by the constructor and each paint.
    ''' </summary>
    <BrowsableAttribute(False)> _
    Public Property OpenRectangle() As Rectangle
        Get
            Return _CreationRectangle
        End Get
        Set(ByVal Value As Rectangle)
            _CreationRectangle = Value
        End Set
    End Property

    <CategoryAttribute("Header"), _
    DescriptionAttribute("Header Image")> _
    Public Property HeaderImage() As Image
        Get
            Return _HeaderImage
        End Get
        Set(ByVal Value As Image)
            _HeaderImage = Value
            Me.Refresh()
        End Set
    End Property

    <CategoryAttribute("Header"), _
    DescriptionAttribute("Header image alignment"), _
    System.ComponentModel.DefaultValue(GetType(HeaderAlignmentType), "Left")> _
    Public Property HeaderImageAlignment() As HeaderAlignmentType
        Get
            Return _HeaderImageAlign
        End Get
        Set(ByVal Value As HeaderAlignmentType)
            _HeaderImageAlign = Value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid. The header text is the visible title, and TextChanged and
    ''' RefreshControl keep the two values in step.
    ''' </summary>
    <BrowsableAttribute(False)> _
    Public Overrides Overloads Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Overloads Property ControlBox() As Boolean
        Get
            Return MyBase.ControlBox
        End Get
        Set(ByVal Value As Boolean)
            MyBase.ControlBox = Value
            ' Turning the box off also clears ShowClose, ShowMax and ShowMin. Turning it back on
            ' later does not restore them; those flags must be set again.
            If Value = False Then
                _BorderDetails.HeaderDetails.ShowClose = False
                _BorderDetails.HeaderDetails.ShowMax = False
                _BorderDetails.HeaderDetails.ShowMin = False
            End If
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Overloads Property MaximizeBox() As Boolean
        Get
            Return MyBase.MaximizeBox
        End Get
        Set(ByVal Value As Boolean)
            MyBase.MaximizeBox = Value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Overloads Property MinimizeBox() As Boolean
        Get
            Return MyBase.MinimizeBox
        End Get
        Set(ByVal Value As Boolean)
            MyBase.MinimizeBox = Value
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Assigning BorderDetails to itself runs the setter, which repaints. ResizeRedraw invalidates
    ''' the whole form on every resize, because nearly every painted coordinate depends on Width and
    ''' Height.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        BorderDetails = _BorderDetails
        Me.ResizeRedraw = True
        OpenRectangle = Me.Bounds
    End Sub
#End Region

    ''' <summary>
    ''' Corners are tested before edges, and the top band before the bottom one, so on a very short
    ''' form a point in both bands counts as top. Example: on a 300x200 form, client point (298,
    ''' 100) misses every earlier test and fails only on X &gt; 295, which returns HTRIGHT.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If _AllowResizing Then
            If m.Msg = WM_NCHITTEST Then
                ' LParam holds screen coordinates, x in the low word and y in the high word.
                ' Point(Int32) splits them, and PointToClient makes them comparable with Width and
                ' Height.
                Dim position As Point = New Point(m.LParam.ToInt32())
                position = Me.PointToClient(position)
                If position.X < 5 And position.Y < 5 Then
                    m.Result = New IntPtr(HTTOPLEFT)
                ElseIf position.X > Width - 5 And position.Y < 5 Then
                    m.Result = New IntPtr(HTTOPRIGHT)
                ElseIf position.Y < 5 Then
                    m.Result = New IntPtr(HTTOP)
                ElseIf position.X < 5 And position.Y > Height - 5 Then
                    m.Result = New IntPtr(HTBOTTOMLEFT)
                ElseIf position.X > Width - 5 And position.Y > Height - 5 Then
                    m.Result = New IntPtr(HTBOTTOMRIGHT)
                ElseIf position.Y > Height - 5 Then
                    m.Result = New IntPtr(HTBOTTOM)
                ElseIf position.X < 5 Then
                    m.Result = New IntPtr(HTLEFT)
                ElseIf position.X > Width - 5 Then
                    m.Result = New IntPtr(HTRIGHT)
                Else
                    MyBase.WndProc(m)
                End If
            Else
                MyBase.WndProc(m)
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub

#Region "Control Creation, Set Up and Change"
    ''' <summary>
    ''' Subscribes RefreshControl to both change events and forwards the activation menu's open and
    ''' close events. It then builds the cached pen and colours before the first paint needs them.
    ''' The base call comes last.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        AddHandler _BorderDetails.BorderDetailsChanged, AddressOf RefreshControl
        AddHandler _BorderDetails.HeaderDetails.HeaderDetailsChanged, AddressOf RefreshControl
        AddHandler _BorderDetails.HeaderDetails.ActivationMenu.Opened, AddressOf amOpened
        AddHandler _BorderDetails.HeaderDetails.ActivationMenu.Closed, AddressOf amClosed
        _BorderPen = New Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        _HeaderColorBegin = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorBegin)
        _HeaderColorCenter = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorCenter)
        _HeaderColorEnd = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorEnd)
        _BGColorBegin = ColorUtilities.GetColor(_BorderDetails.bgColorBegin)
        _BGColorCenter = ColorUtilities.GetColor(_BorderDetails.bgColorCenter)
        _BGColorEnd = ColorUtilities.GetColor(_BorderDetails.bgColorEnd)
        MyBase.OnCreateControl()
    End Sub
    ''' <summary>
    ''' amOpened and amClosed republish the activation menu's Opened and Closed events as the form's
    ''' own events. The sender stays the menu.
    ''' </summary>
    Private Sub amOpened(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ActivationMenuOpened(sender, e)
    End Sub

    Private Sub amClosed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
        RaiseEvent ActivationMenuClosed(sender, e)
    End Sub

    ''' <summary>
    ''' Runs on any change to the border or header settings. It copies the header text into Text,
    ''' disposes the old pen before replacing it, refreshes every cached colour, and repaints.
    ''' </summary>
    Private Sub RefreshControl()
        ' TextChanged writes Text back into the header text. The comparison writes only when the
        ' two differ, which ends that round trip once they match.
        If Text <> BorderDetails.HeaderDetails.Text Then
            Text = BorderDetails.HeaderDetails.Text
        End If
        If _BorderPen IsNot Nothing Then _BorderPen.Dispose()
        _BorderPen = New Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        _HeaderColorBegin = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorBegin)
        _HeaderColorCenter = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorCenter)
        _HeaderColorEnd = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorEnd)
        _BGColorBegin = ColorUtilities.GetColor(_BorderDetails.bgColorBegin)
        _BGColorCenter = ColorUtilities.GetColor(_BorderDetails.bgColorCenter)
        _BGColorEnd = ColorUtilities.GetColor(_BorderDetails.bgColorEnd)
        Me.Refresh()
    End Sub
#End Region

#Region "Form Functionality"
    ''' <summary>
    ''' Set when a press lands in the header band and cleared on any mouse-up. MouseMove drags only
    ''' while it is True.
    ''' </summary>
    Private _MouseInHeader As Boolean
    Private Sub BorderForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' The band is client Y 0 to HeaderHeight, and it is tested even when DisplayHeader is
        ' False. The press point is stored for MouseMove, and the drag opacity stays on until
        ' mouse-up.
        If e.Y >= 0 And e.Y <= _BorderDetails.HeaderDetails.HeaderHeight Then
            _MouseInHeader = True
            Opacity = _DragOpacity
            xpostion = e.X
            ypostion = e.Y
        End If
    End Sub

    ''' <summary>
    ''' Client coordinates of the press that started a header drag.
    ''' </summary>
    Dim xpostion, ypostion As Long
    Private Sub BorderForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left And _MouseInHeader Then
            ' The form moves by the pointer's offset from the stored press point, so the pointer
            ' stays on the same client spot. Pressed at x 40 and moved to client x 45, Left grows
            ' by 5, after which the pointer is back at client x 40.
            Me.Left = CType((Me.Left - (xpostion - e.X)), Integer)
            Me.Top = CType((Me.Top - (ypostion - e.Y)), Integer)
        End If
    End Sub

    Private Sub BorderForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' Full opacity is restored on any release, inside or outside the header.
        Opacity = 1
        _MouseInHeader = False
    End Sub

    Private Sub BorderForm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        ' Mirrors Text into the header text, so a title set from code appears in the header.
        ' RefreshControl copies in the other direction.
        BorderDetails.HeaderDetails.Text = Text
    End Sub
#End Region

#Region "Control Painting Functions"
    Public Overridable Sub BorderContainer_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        ' SetMyBounds must run first, because every routine below reads _PWidth and _PHeight.
        ' Fills come before lines and the outline comes last, so the one-pixel lines sit on top of
        ' the fills.
        SetMyBounds()
        If _BorderDetails.DisplayHeader = True Then 'Show Header Container
            PaintHeader(e)
        Else
            ' With no header, every header button is hidden, and the band becomes the inner width
            ' plus one if the top outline is shown. For example, a width of 4 with an outline
            ' gives 5.
            _bcClose.Visible = False
            _bcActivation.Visible = False
            _bcMin.Visible = False
            _bcMax.Visible = False
            _PHeadHeight = _BorderDetails.InnerBorderWidth
            If _BorderDetails.BorderLines.ShowTopOutLine Then _PHeadHeight += 1
        End If
        PaintClientArea(e)
        ' With no header, the panels are filled here instead, after the client area, which covers
        ' the top panel's rows.
        If _BorderDetails.DisplayHeader = False Then PaintResizeBorder(e)
        ' The inner border draws the separator itself. Without the inner border, only a shown
        ' header gets a separator line.
        If _BorderDetails.BorderLines.InnerBorder = True And _
        _BorderDetails.InnerBorderWidth > 0 Then
            PaintInnerBorder(e)
        ElseIf _BorderDetails.DisplayHeader = True Then
            PaintSepLine(e)
        End If
        PaintOuterBorder(e)
        OpenRectangle = Me.Bounds
    End Sub

    Private Sub SetMyBounds()
        _PWidth = Me.Width - 1
        _PHeight = Me.Height - 1
    End Sub
    ''' <summary>
    ''' Draws only when _PHeight &gt;= _PHeadHeight - 1; for example, a header of 24 needs a form at
    ''' least 24 tall. bWidth starts at ButtonOffset, and PaintHeaderImage updates it and
    ''' DoShowImage by reference for PaintHeaderText. The activation button is placed after the
    ''' control box because it reads those buttons' visibility.
    ''' </summary>
    Private Sub PaintHeader(ByVal e As PaintEventArgs)
        _PHeadHeight = _BorderDetails.HeaderDetails.HeaderHeight
        If _PHeight >= (_PHeadHeight - 1) Then
            PaintHeaderBackground(e)
            PaintResizeBorder(e)
            Dim bWidth As Int32 = _BorderDetails.HeaderDetails.ButtonOffset
            Dim DoShowImage As Boolean = True
            PaintHeaderImage(e, DoShowImage, bWidth)
            PaintControlBox()
            PaintActivationButton()
            PaintHeaderText(e, DoShowImage, bWidth)
        End If
    End Sub

    ''' <summary>
    ''' Fills the client background inside the header, outlines, panels and inner line. With the
    ''' same 200x150 example used for DisplayRectangle, the fill is (6, 25, 188, 119), the same
    ''' rectangle.
    ''' </summary>
    Private Sub PaintClientArea(ByVal e As PaintEventArgs)
        Dim NewRect As New Rectangle(0, 0, Width, Height)
        If _BorderDetails.DisplayHeader = True Then
            NewRect.Y += _BorderDetails.HeaderDetails.HeaderHeight
            NewRect.Height -= _BorderDetails.HeaderDetails.HeaderHeight
        End If
        If _BorderDetails.BorderLines.ShowLeftOutLine = True Then
            NewRect.X += 1
            NewRect.Width -= 1
        End If
        If _BorderDetails.BorderLines.InnerPanelShowLeft = True Then
            NewRect.X += _BorderDetails.InnerBorderWidth
            NewRect.Width -= _BorderDetails.InnerBorderWidth
        End If
        If _BorderDetails.BorderLines.ShowRightOutLine = True Then
            NewRect.Width -= 1
        End If
        If _BorderDetails.BorderLines.InnerPanelShowRight = True Then
            NewRect.Width -= _BorderDetails.InnerBorderWidth
        End If
        If _BorderDetails.BorderLines.ShowBottomOutLine = True Then
            NewRect.Height -= 1
        End If
        If _BorderDetails.BorderLines.InnerPanelShowBottom = True Then
            NewRect.Height -= _BorderDetails.InnerBorderWidth
        End If
        If _BorderDetails.BorderLines.InnerBorder = True Then
            NewRect.X += 1
            NewRect.Width -= 2
            NewRect.Y += 1
            NewRect.Height -= 2
        End If
        ' The brush is created with the end colour twice, and a three-stop ColorBlend then
        ' replaces both colours. The stops are begin at 0, centre at bgGradientPercentage / 100
        ' (for example, 30 gives 0.3), and end at 1. The mode value is converted straight into
        ' LinearGradientMode.
        If _BorderDetails.bgGradientMode <> bfBorderDetClass.GradientModeType.None Then
            Dim _GradMode As System.Drawing.Drawing2D.LinearGradientMode = _BorderDetails.bgGradientMode
            Dim brush As New System.Drawing.Drawing2D.LinearGradientBrush(NewRect, _BGColorEnd, _BGColorEnd, _GradMode)
            Dim interpolationColors As New System.Drawing.Drawing2D.ColorBlend(3)
            interpolationColors.Positions(0) = 0.0F
            interpolationColors.Colors(0) = _BGColorBegin
            interpolationColors.Positions(1) = _
            CSng(_BorderDetails.bgGradientPercentage / 100)
            interpolationColors.Colors(1) = _BGColorCenter
            interpolationColors.Positions(2) = 1.0F
            interpolationColors.Colors(2) = _BGColorEnd
            brush.InterpolationColors = interpolationColors
            e.Graphics.FillRectangle(brush, NewRect)
            interpolationColors = Nothing
            brush.Dispose()
            brush = Nothing
        Else
            ' Without a gradient, the fill uses the end colour only.
            Dim brush As New SolidBrush(_BGColorEnd)
            e.Graphics.FillRectangle(brush, NewRect)
            brush.Dispose()
        End If
    End Sub

    Private Sub PaintHeaderBackground(ByVal e As PaintEventArgs)
        ' The fill spans the full form width from y 0, so it covers the top outline row.
        ' PaintOuterBorder redraws that row at the end of the paint.
        Dim NewRect As New Rectangle(0, 0, Me.Bounds.Width, _PHeadHeight)
        If _BorderDetails.HeaderDetails.bgGradientMode = bfHeaderDetClass.GradientModeType.None Then
            Dim brush As New SolidBrush(_HeaderColorEnd)
            e.Graphics.FillRectangle(brush, NewRect)
            brush.Dispose()
        Else
            ' The gradient brush is created only for a non-empty rectangle, because
            ' LinearGradientBrush rejects a zero width or height.
            If NewRect.Height > 0 And NewRect.Width > 0 Then
                Dim _GradMode As System.Drawing.Drawing2D.LinearGradientMode = _BorderDetails.HeaderDetails.bgGradientMode
                Dim brush As New System.Drawing.Drawing2D.LinearGradientBrush(NewRect, _HeaderColorEnd, _HeaderColorEnd, _GradMode)
                Dim interpolationColors As New System.Drawing.Drawing2D.ColorBlend(3)
                interpolationColors.Positions(0) = 0.0F
                interpolationColors.Colors(0) = _HeaderColorBegin
                interpolationColors.Positions(1) = _
                CSng(_BorderDetails.HeaderDetails.bgGradientPercentage / 100)
                interpolationColors.Colors(1) = _HeaderColorCenter
                interpolationColors.Positions(2) = 1.0F
                interpolationColors.Colors(2) = _HeaderColorEnd
                brush.InterpolationColors = interpolationColors
                e.Graphics.FillRectangle(brush, NewRect)
                interpolationColors = Nothing
                brush.Dispose()
                brush = Nothing
            End If
            NewRect = Nothing
        End If
        NewRect = Nothing
    End Sub

    ''' <summary>
    ''' Fills the left, bottom, right and, without a header, top panels in the header end colour.
    ''' Each panel moves one pixel inward where an outline is drawn. The bottom and top fills run
    ''' past the right edge, and the outline painted later covers the overlap.
    ''' </summary>
    Private Sub PaintResizeBorder(ByVal e As PaintEventArgs)

        If _BorderDetails.InnerBorderWidth > 0 Then
            If _BorderDetails.BorderLines.InnerPanelShowBottom = True Or _
               _BorderDetails.BorderLines.InnerPanelShowLeft = True Or _
               _BorderDetails.BorderLines.InnerPanelShowRight = True Or _
               _BorderDetails.BorderLines.InnerPanelShowTop = True Then

                ' Fast compositing and no smoothing keep the panel rectangles on whole pixels.
                ' Both settings stay on this Graphics for the rest of the paint.
                e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.None

                Dim recInner As New RectangleF
                Dim sbInner As New SolidBrush(_HeaderColorEnd)
                If _BorderDetails.BorderLines.InnerPanelShowLeft = True Then
                    recInner.X = 0
                    recInner.Y = _PHeadHeight
                    recInner.Width = _BorderDetails.InnerBorderWidth
                    recInner.Height = Me.Height - _PHeadHeight
                    If _BorderDetails.BorderLines.ShowLeftOutLine = True Then recInner.X += 1
                    e.Graphics.FillRectangle(sbInner, recInner)
                End If

                If _BorderDetails.BorderLines.InnerPanelShowBottom = True Then
                    recInner.X = 0
                    recInner.Y = Me.Height - _BorderDetails.InnerBorderWidth
                    recInner.Width = Me.Width + 1
                    recInner.Height = _BorderDetails.InnerBorderWidth
                    If _BorderDetails.BorderLines.ShowBottomOutLine = True Then recInner.Y -= 1
                    e.Graphics.FillRectangle(sbInner, recInner)
                End If

                If _BorderDetails.BorderLines.InnerPanelShowRight = True Then
                    ' Width - InnerBorderWidth. At width 300 with an inner width of 4 this gives
                    ' 296, or 295 with a right outline, which fills columns 295 to 298 and leaves
                    ' 299 for the outline.
                    recInner.X = _PWidth - _BorderDetails.InnerBorderWidth + 1
                    recInner.Y = _PHeadHeight
                    recInner.Width = _BorderDetails.InnerBorderWidth
                    recInner.Height = Me.Height - _BorderDetails.InnerBorderWidth
                    If _BorderDetails.BorderLines.ShowRightOutLine = True Then recInner.X -= 1
                    e.Graphics.FillRectangle(sbInner, recInner)
                End If

                ' The top panel is painted only without a header, since the header background
                ' already occupies that band.
                If _BorderDetails.BorderLines.InnerPanelShowTop = True And _BorderDetails.DisplayHeader = False Then
                    recInner.X = 1
                    If _BorderDetails.BorderLines.ShowTopOutLine = True Then
                        recInner.Y = 1
                    Else
                        recInner.Y = 0
                    End If

                    recInner.Width = Me.Width + 1
                    recInner.Height = _BorderDetails.InnerBorderWidth
                    e.Graphics.FillRectangle(sbInner, recInner)
                End If
                recInner = Nothing
                sbInner.Dispose()
                sbInner = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' ButtonWidth grows from ButtonOffset by BUTTON_WIDTH + ButtonGap for each enabled button,
    ''' based on the Show flags and not actual visibility. With offset 2, gap 1, and close and max
    ''' enabled, it returns 38. ShowImage comes back False when there is no image or _PWidth is
    ''' below that total.
    ''' </summary>
    Private Sub PaintHeaderImage(ByVal e As PaintEventArgs, ByRef ShowImage As Boolean, ByRef ButtonWidth As Int32)
        Dim ImageRec As RectangleF
        Dim _Offset As Int32
        If _BorderDetails.HeaderDetails.ShowActivationMenu = True Then
            ButtonWidth += BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
        End If
        If _BorderDetails.HeaderDetails.ShowClose = True Then
            ButtonWidth += BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
        End If
        If _BorderDetails.HeaderDetails.ShowMin = True Then
            ButtonWidth += BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
        End If
        If _BorderDetails.HeaderDetails.ShowMax = True Then
            ButtonWidth += BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
        End If
        If Not IsNothing(_HeaderImage) Then
            If _PWidth < ButtonWidth Then ShowImage = False
            If ShowImage Then
                ImageRec = New RectangleF
                Select Case _HeaderImageAlign
                    Case HeaderAlignmentType.Center
                        ' Centred on the last column. For example, (299 / 2 - 16 / 2) = 141.5,
                        ' which the Int32 conversion rounds to the even 142.
                        ImageRec.X = CType(_PWidth / 2 - _HeaderImage.Width / 2, Int32)
                    Case HeaderAlignmentType.Right
                        ' Right-aligned images end 3 pixels short of the reserved button area.
                        _Offset = ButtonWidth + _HeaderImage.Width + 3
                        ImageRec.X = _PWidth - _Offset
                    Case Else
                        ImageRec.X = 4
                End Select
                ' Vertically centred plus one pixel. For example, header 24 and image 16 give 12 -
                ' 8 + 1 = 5.
                ImageRec.Y = CType(_PHeadHeight / 2 - _HeaderImage.Height / 2, Int32) + 1
                ImageRec.Width = _HeaderImage.Width
                ImageRec.Height = _HeaderImage.Height
                e.Graphics.DrawImage(_HeaderImage, ImageRec)
                ImageRec = Nothing
            End If
        Else
            ShowImage = False
        End If
    End Sub

    Private Sub PaintControlBox()
        ' Close is placed first because max, min and the activation button all step further left
        ' when close is visible. With the box off, all three are hidden, leaving the rightmost
        ' slot to the activation button.
        If ControlBox = True Then
            ' Max is placed before min, because min reads max's visibility to place itself.
            PaintCloseButton()
            PaintMaxButton()
            PaintMinButton()
        Else
            If _bcMin.Visible Then _bcMin.Visible = False
            If _bcMax.Visible Then _bcMax.Visible = False
            If _bcClose.Visible Then _bcClose.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Close sits one step in from the right. Width 300, gap 1 and offset 2 give 299 - 20 = 279,
    ''' plus 1 without a right outline. Values are assigned only when they differ, so a paint that
    ''' changes nothing leaves the button untouched.
    ''' </summary>
    Private Sub PaintCloseButton()

        If _BorderDetails.HeaderDetails.ShowClose = True Then
            Dim _close As Int32 = _PWidth - (BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap + _BorderDetails.HeaderDetails.ButtonOffset)
            If Not _BorderDetails.BorderLines.ShowRightOutLine Then _close += 1
            If _bcClose.Left <> _close Then _bcClose.Left = _close
            If _bcClose.Top <> 3 Then _bcClose.Top = 3
            If _bcClose.Visible = False Then _bcClose.Visible = True
        Else
            _bcClose.Visible = False
        End If
    End Sub

    Private Sub PaintMaxButton()
        If _BorderDetails.HeaderDetails.ShowMax = True Then
            ' One step for its own slot, plus another when close is visible. In the example above
            ' that is 38, so x = 299 - 38 = 261.
            Dim _max As Int32 = BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap + _BorderDetails.HeaderDetails.ButtonOffset
            If _bcClose.Visible = True Then _max += _
            BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
            Dim _max2 As Int32 = _PWidth - _max
            If Not _BorderDetails.BorderLines.ShowRightOutLine Then _max2 += 1
            ' Hidden once the last column no longer exceeds the offset plus close's width, so
            ' buttons drop out as the form narrows.
            If Not _PWidth <= (_max + _bcClose.Width) Then
                If _bcMax.Left <> _max2 Then _bcMax.Left = _max2
                If _bcMax.Top <> 3 Then _bcMax.Top = 3
                If _bcMax.Visible = False Then _bcMax.Visible = True
            Else
                _bcMax.Visible = False
            End If
        Else
            _bcMax.Visible = False
        End If
    End Sub

    Private Sub PaintMinButton()
        If _BorderDetails.HeaderDetails.ShowMin = True Then
            ' Steps past close and max, each only when that button is already visible in this
            ' paint.
            Dim _min As Int32 = BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap + _BorderDetails.HeaderDetails.ButtonOffset
            If _bcClose.Visible = True Then _min += _
            BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
            If (_bcMax.Visible = True) Then _min += _
            BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
            Dim _min2 As Int32 = _PWidth - _min
            If Not _BorderDetails.BorderLines.ShowRightOutLine Then _min2 += 1
            If Not _PWidth <= (_min + _bcClose.Width) Then
                If _bcMin.Left <> _min2 Then _bcMin.Left = _min2
                If _bcMin.Top <> 3 Then _bcMin.Top = 3
                If _bcMin.Visible = False Then _bcMin.Visible = True
            Else
                _bcMin.Visible = False
            End If
        Else
            _bcMin.Visible = False
        End If
    End Sub

    Private Sub PaintActivationButton()
        If _BorderDetails.HeaderDetails.ShowActivationMenu = True Then
            ' Steps past every visible control-box button, so it always sits to the left of them
            ' and moves right as they are hidden.
            Dim _activation As Int32 = BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap + _BorderDetails.HeaderDetails.ButtonOffset
            If _bcClose.Visible = True Then _activation += _
                BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
            If _bcMax.Visible = True Then _activation += _
                BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
            If _bcMin.Visible = True Then _activation += _
                BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap

            Dim _activation2 As Int32 = _PWidth - _activation
            If Not _BorderDetails.BorderLines.ShowRightOutLine Then _activation2 += 1

            If Not _PWidth <= (_activation + _bcClose.Width) Then
                If _bcActivation.Left <> _activation2 Then _bcActivation.Left = _activation2
                If _bcActivation.Top <> 3 Then _bcActivation.Top = 3
                If _bcActivation.Visible = False Then _bcActivation.Visible = True
            Else
                _bcActivation.Visible = False
            End If
        Else
            _bcActivation.Visible = False
        End If
    End Sub

    Private Sub PaintHeaderText(ByVal e As PaintEventArgs, ByVal ShowImage As Boolean, ByVal ButtonWidth As Int32)
        ' Empty header text draws nothing.
        If Not _BorderDetails.HeaderDetails.Text = "" Then
            Dim TextRect As New RectangleF
            Dim sf As New StringFormat

            TextRect.X = 0
            TextRect.Y = 0
            TextRect.Width = _PWidth - 10
            TextRect.Height = _PHeadHeight - 2
            sf.Trimming = StringTrimming.EllipsisCharacter
            sf.Alignment = _BorderDetails.HeaderDetails.TextAlignment
            sf.LineAlignment = StringAlignment.Center
            sf.FormatFlags = StringFormatFlags.NoWrap
            ' Text starts past the inner width. With _PWidth 299, ButtonWidth 38, a left image 16
            ' wide, gap 1 and inner width 4, the result is X = 21 and Width = 289 - 38 - 2 - 16 =
            ' 233.
            TextRect.X = _BorderDetails.InnerBorderWidth
            TextRect.Y = 0
            ' Fonts larger than 8 start 2 pixels lower. Vertical placement otherwise comes from
            ' centred LineAlignment.
            If Me.Font.Size > 8 Then TextRect.Y += 2
            TextRect.Width -= ButtonWidth
            ' A centred image does not move or narrow the text, so the two may overlap. Any other
            ' visible image takes its width out of the text area.
            If Not _HeaderImageAlign = HeaderAlignmentType.Center Then
                If ShowImage = True Then
                    If _HeaderImageAlign = HeaderAlignmentType.Left Then
                        TextRect.X += _HeaderImage.Width + _BorderDetails.HeaderDetails.ButtonGap
                        TextRect.Width -= 2
                    End If
                    TextRect.Width -= _HeaderImage.Width
                End If
            End If
            TextRect.Height = _PHeadHeight - 1
            Dim textbrush As New SolidBrush(ColorUtilities.GetColor(_BorderDetails.HeaderDetails.ForegroundColor))
            ' Anti-aliasing and zero contrast stay set on this paint's Graphics for whatever is
            ' drawn afterwards.
            If _BorderDetails.HeaderDetails.AntiAliasText = True Then
                e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                e.Graphics.TextContrast = 0
            End If
            ' Text is skipped when 10 or fewer pixels remain, rather than drawn as a lone
            ' ellipsis.
            If TextRect.Width > 10 Then
                e.Graphics.DrawString(_BorderDetails.HeaderDetails.Text, _
                     Me.Font, _
                     textbrush, _
                     TextRect, sf)
            End If
            textbrush.Dispose()
            textbrush = Nothing
            sf.Dispose()
            sf = Nothing
            TextRect = Nothing
        End If
    End Sub
#End Region

#Region "Inner Border"
    ''' <summary>
    ''' Draws the one-pixel inner frame: the separator plus the left, right and bottom lines. Each
    ''' line creates and disposes its own pen from BorderColor instead of using the cached
    ''' _BorderPen.
    ''' </summary>
    Private Sub PaintInnerBorder(ByVal e As PaintEventArgs)
        If _BorderDetails.InnerBorderWidth > 0 Then
            PaintSepLine(e)
            PaintLeftInnerLine(e)
            PaintRightInnerLine(e)
            PaintBottomInnerLine(e)
        End If
    End Sub

    ''' <summary>
    ''' Horizontal line at the bottom of the band, inset past the outlines and side panels. At width
    ''' 300 with outlines and 4-pixel panels it runs from x 5 to x 294.
    ''' </summary>
    Private Sub PaintSepLine(ByVal e As PaintEventArgs)
        Dim _sepLine As New System.Drawing.Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        Dim _X1 As Int32 = _PLeft
        Dim _Y1 As Int32 = _PTop + _PHeadHeight
        Dim _X2 As Int32 = _PLeft + Me.Width - 1
        Dim _Y2 As Int32 = _Y1
        If _BorderDetails.BorderLines.ShowLeftOutLine = True Then _X1 += 1
        If _BorderDetails.BorderLines.InnerPanelShowLeft = True Then _X1 += _BorderDetails.InnerBorderWidth
        If _BorderDetails.BorderLines.ShowRightOutLine = True Then _X2 -= 1
        If _BorderDetails.BorderLines.InnerPanelShowRight = True Then _X2 -= _BorderDetails.InnerBorderWidth
        e.Graphics.DrawLine(_sepLine, _X1, _Y1, _X2, _Y2)
        _sepLine.Dispose()
        _sepLine = Nothing
    End Sub

    ''' <summary>
    ''' Vertical line at the separator's start x, from the band down to just above the bottom
    ''' outline and panel. At height 200 with both, it ends at y 194.
    ''' </summary>
    Private Sub PaintLeftInnerLine(ByVal e As PaintEventArgs)
        Dim _leftLine As New System.Drawing.Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        Dim _X1 As Int32 = _PLeft
        Dim _Y1 As Int32 = _PTop + _PHeadHeight
        Dim _X2 As Int32 = _PLeft
        Dim _Y2 As Int32 = _PTop + Me.Height - 1
        If _BorderDetails.BorderLines.ShowLeftOutLine = True Then _X1 += 1
        If _BorderDetails.BorderLines.InnerPanelShowLeft = True Then _X1 += _BorderDetails.InnerBorderWidth
        _X2 = _X1
        If _BorderDetails.BorderLines.ShowBottomOutLine = True Then _Y2 -= 1
        If _BorderDetails.BorderLines.InnerPanelShowBottom = True Then _Y2 -= _BorderDetails.InnerBorderWidth
        e.Graphics.DrawLine(_leftLine, _X1, _Y1, _X2, _Y2)
        _leftLine.Dispose()
        _leftLine = Nothing
    End Sub

    ''' <summary>
    ''' Mirror of the left line. For example, 299 - 1 - 4 = 294 matches the separator's end.
    ''' </summary>
    Private Sub PaintRightInnerLine(ByVal e As PaintEventArgs)
        Dim _RightLine As New System.Drawing.Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        Dim _X1 As Int32 = _PLeft + _PWidth
        Dim _Y1 As Int32 = _PTop + _PHeadHeight
        Dim _X2 As Int32 = _PLeft + _PWidth
        Dim _Y2 As Int32 = _PTop + _PHeight
        If _BorderDetails.BorderLines.ShowRightOutLine = True Then _X1 -= 1
        If _BorderDetails.BorderLines.InnerPanelShowRight = True Then _X1 -= _BorderDetails.InnerBorderWidth
        _X2 = _X1
        If _BorderDetails.BorderLines.ShowBottomOutLine = True Then _Y2 -= 1
        If _BorderDetails.BorderLines.InnerPanelShowBottom = True Then _Y2 -= _BorderDetails.InnerBorderWidth
        e.Graphics.DrawLine(_RightLine, _X1, _Y1, _X2, _Y2)
        _RightLine.Dispose()
        _RightLine = Nothing
    End Sub

    ''' <summary>
    ''' Horizontal line above the bottom outline and panel. For example, 199 - 1 - 4 = 194, spanning
    ''' the same x range as the separator.
    ''' </summary>
    Private Sub PaintBottomInnerLine(ByVal e As PaintEventArgs)
        Dim _BottomLine As New System.Drawing.Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        Dim _X1 As Int32 = _PLeft
        Dim _Y1 As Int32 = _PHeight
        Dim _X2 As Int32 = _PLeft + _PWidth
        Dim _Y2 As Int32 = _Y1
        If _BorderDetails.BorderLines.ShowBottomOutLine = True Then _Y1 -= 1
        If _BorderDetails.BorderLines.InnerPanelShowBottom = True Then _Y1 -= _BorderDetails.InnerBorderWidth
        _Y2 = _Y1
        If _BorderDetails.BorderLines.ShowLeftOutLine = True Then _X1 += 1
        If _BorderDetails.BorderLines.InnerPanelShowLeft = True Then _X1 += _BorderDetails.InnerBorderWidth
        If _BorderDetails.BorderLines.ShowRightOutLine = True Then _X2 -= 1
        If _BorderDetails.BorderLines.InnerPanelShowRight = True Then _X2 -= _BorderDetails.InnerBorderWidth
        e.Graphics.DrawLine(_BottomLine, _X1, _Y1, _X2, _Y2)
        _BottomLine.Dispose()
        _BottomLine = Nothing
    End Sub
#End Region

#Region "Outer Border"
    ''' <summary>
    ''' Because _PWidth and _PHeight are Width - 1 and Height - 1, the right and bottom lines land
    ''' on the last visible pixel. Drawn last, the outline sits over every fill.
    ''' </summary>
    Private Sub PaintOuterBorder(ByVal e As PaintEventArgs)
        If _BorderDetails.BorderLines.ShowTopOutLine Then
            e.Graphics.DrawLine(_BorderPen, _PLeft, _PTop, _PLeft + _PWidth, _PTop)
        End If
        If _BorderDetails.BorderLines.ShowLeftOutLine Then
            e.Graphics.DrawLine(_BorderPen, _PLeft, _PTop, _PLeft, _PTop + _PHeight)
        End If
        If _BorderDetails.BorderLines.ShowRightOutLine Then
            e.Graphics.DrawLine(_BorderPen, _PLeft + _PWidth, _PTop, _PLeft + _PWidth, _PTop + _PHeight)
        End If
        If _BorderDetails.BorderLines.ShowBottomOutLine Then
            e.Graphics.DrawLine(_BorderPen, _PLeft, _PTop + _PHeight, _PLeft + _PWidth, _PTop + _PHeight)
        End If
    End Sub
#End Region

#Region "Top Container Buttons"
    ''' <summary>
    ''' Only raises ClosePressed. Closing the form is left to subscribers.
    ''' </summary>
    Private Sub _bcClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcClose.Click
        RaiseEvent ClosePressed(sender, e)
    End Sub
    ''' <summary>
    ''' Hover and press state that _bcClose_Paint uses to choose an image. Every change calls
    ''' Refresh so the button redraws at once.
    ''' </summary>
    Private _CloseMouseDown As Boolean = False
    Private _CloseMouseOver As Boolean = False
    Private _CloseRect As RectangleF
    Private Sub _bcClose_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcClose.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _CloseMouseDown = True
            _bcClose.Refresh()
        Else
            _CloseMouseDown = False
        End If
    End Sub

    Private Sub _bcClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcClose.MouseLeave
        _CloseMouseOver = False
        _bcClose.Refresh()
    End Sub

    Private Sub _bcClose_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcClose.MouseMove
        ' Refreshes only on the first move after entering, so continuous movement does not repaint
        ' on every event.
        If Not _CloseMouseOver Then
            _CloseMouseOver = True
            _bcClose.Refresh()
        End If
    End Sub

    Private Sub _bcClose_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcClose.MouseUp
        _CloseMouseDown = False
        _bcClose.Refresh()
    End Sub

    Private Sub _bcClose_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _bcClose.Paint
        If IsNothing(_CloseRect) Then
            _CloseRect = New RectangleF
            _CloseRect.X = 0
            _CloseRect.Y = 0
            _CloseRect.Width = _bcClose.Width - 1
            _CloseRect.Height = _bcClose.Height - 1
        End If

        ' The pressed image appears only while the pointer is also over the button. A press
        ' dragged off the button shows the normal image.
        If _CloseMouseOver Then
            If _CloseMouseDown Then
                e.Graphics.DrawImage(_HeaderButtonIcons.Images(CLOSE_DOWN_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            Else
                e.Graphics.DrawImage(_HeaderButtonIcons.Images(CLOSE_OVER_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            End If
        Else
            e.Graphics.DrawImage(_HeaderButtonIcons.Images(CLOSE_NORMAL_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
        End If
    End Sub

    Private Sub _bcMax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcMax.Click
        ' MaxPressed is raised before the toggle, so subscribers see the old WindowState. A
        ' minimized form stays minimized.
        RaiseEvent MaxPressed(sender, e)
        Select Case Me.WindowState
            Case FormWindowState.Maximized
                WindowState = FormWindowState.Normal
            Case FormWindowState.Normal
                WindowState = FormWindowState.Maximized
        End Select
    End Sub

    Private _MaxMouseDown As Boolean = False
    Private _MaxMouseOver As Boolean = False
    Private _MaxRect As RectangleF
    Private Sub _bcMax_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcMax.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _MaxMouseDown = True
            _bcMax.Refresh()
        Else
            _MaxMouseDown = False
        End If
    End Sub

    Private Sub _bcMax_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcMax.MouseLeave
        _MaxMouseOver = False
        _bcMax.Refresh()
    End Sub

    Private Sub _bcMax_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcMax.MouseMove
        If Not _MaxMouseOver Then
            _MaxMouseOver = True
            _bcMax.Refresh()
        End If
    End Sub

    Private Sub _bcMax_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcMax.MouseUp
        _MaxMouseDown = False
        _bcMax.Refresh()
    End Sub

    Private Sub _bcMax_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _bcMax.Paint
        If IsNothing(_MaxRect) Then
            _MaxRect = New RectangleF
            _MaxRect.X = 0
            _MaxRect.Y = 0
            _MaxRect.Width = _bcMax.Width - 1
            _MaxRect.Height = _bcMax.Height - 1
        End If
        Dim _offset As Int32 = 0
        ' When maximized, the offset of 6 swaps to the restore images: 18 + 6 = 24.
        If WindowState = FormWindowState.Maximized Then _offset = 6
        If _MaxMouseOver Then
            If _MaxMouseDown Then
                e.Graphics.DrawImage(_HeaderButtonIcons.Images(MAX_DOWN_IMG + _offset), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            Else
                e.Graphics.DrawImage(_HeaderButtonIcons.Images(MAX_OVER_IMG + _offset), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            End If
        Else
            e.Graphics.DrawImage(_HeaderButtonIcons.Images(MAX_NORMAL_IMG + _offset), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
        End If
    End Sub

    Private Sub _bcMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcMin.Click
        ' MinPressed is raised before the form minimizes.
        RaiseEvent MinPressed(sender, e)
        WindowState = FormWindowState.Minimized
    End Sub
    Private _MinMouseDown As Boolean = False
    Private _MinMouseOver As Boolean = False
    Private _MinRect As RectangleF
    Private Sub _bcMin_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcMin.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _MinMouseDown = True

            _bcMin.Refresh()
        Else
            _MinMouseDown = False
        End If
    End Sub

    Private Sub _bcMin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcMin.MouseLeave
        _MinMouseOver = False
        _bcMin.Refresh()
    End Sub

    Private Sub _bcMin_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcMin.MouseMove
        If Not _MinMouseOver Then
            _MinMouseOver = True
            _bcMin.Refresh()
        End If
    End Sub

    Private Sub _bcMin_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcMin.MouseUp
        _MinMouseDown = False
        _bcMin.Refresh()
    End Sub

    Private Sub _bcMin_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _bcMin.Paint
        If IsNothing(_MinRect) Then
            _MinRect = New RectangleF
            _MinRect.X = 0
            _MinRect.Y = 0
            _MinRect.Width = _bcMin.Width - 1
            _MinRect.Height = _bcMin.Height - 1
        End If

        If _MinMouseOver Then
            If _MinMouseDown Then
                e.Graphics.DrawImage(_HeaderButtonIcons.Images(MIN_DOWN_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            Else
                e.Graphics.DrawImage(_HeaderButtonIcons.Images(MIN_OVER_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            End If
        Else
            e.Graphics.DrawImage(_HeaderButtonIcons.Images(MIN_NORMAL_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
        End If
    End Sub

    ''' <summary>
    ''' Hover and press state for the activation button, used the same way as the close button's
    ''' fields.
    ''' </summary>
    Private _ActivationMouseDown As Boolean = False
    Private _ActivationMouseOver As Boolean = False
    Private _ActivationRect As RectangleF
    Private Sub _bcActivation_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcActivation.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _ActivationMouseDown = True
            _bcActivation.Refresh()
        Else
            _ActivationMouseDown = False
        End If
    End Sub

    Private Sub _bcActivation_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcActivation.MouseLeave
        _ActivationMouseOver = False
        _bcActivation.Refresh()
    End Sub

    Private Sub _bcActivation_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcActivation.MouseMove
        If Not _ActivationMouseOver Then
            _ActivationMouseOver = True
            _bcActivation.Refresh()
        End If
    End Sub

    Private Sub _bcActivation_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcActivation.MouseUp
        _ActivationMouseDown = False
        _bcActivation.Refresh()
        ' The menu opens on a release of any mouse button, because e.Button is not checked. It is
        ' anchored at the button's bottom row, (0, Height - 1), so it overlaps that last pixel.
        If _BorderDetails.HeaderDetails.ShowActivationMenu Then
            _BorderDetails.HeaderDetails.ActivationMenu.Show(_bcActivation, New Point(0, _bcActivation.Height - 1))
            ' Button coordinates are shifted by the button's position. A click at x 5 on a button
            ' whose Left is 243 reports x 248.
            Dim _Args As New MouseEventArgs(e.Button, e.Clicks, e.X + _bcActivation.Left, e.Y + _bcActivation.Top, e.Delta)
            RaiseEvent ActivationClick(sender, _Args)
        End If
    End Sub

    Private Sub _bcActivation_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _bcActivation.Paint
        If IsNothing(_ActivationRect) Then
            _ActivationRect = New RectangleF
            _ActivationRect.X = 0
            _ActivationRect.Y = 0
            _ActivationRect.Width = _bcActivation.Width - 1
            _ActivationRect.Height = _bcActivation.Height - 1
        End If
        ' Same hover and press selection as the other buttons, using images 12 to 14.
        If _ActivationMouseOver Then
            If _ActivationMouseDown Then
                e.Graphics.DrawImage(_HeaderButtonIcons.Images(Activation_DOWN_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            Else
                e.Graphics.DrawImage(_HeaderButtonIcons.Images(Activation_OVER_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            End If
        Else
            e.Graphics.DrawImage(_HeaderButtonIcons.Images(Activation_NORMAL_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
        End If
    End Sub
#End Region

End Class
