' Draws and drives a WinForms panel that has a painted header strip, a gradient background,
' optional border lines and inner resize bands, header buttons for close, collapse and an
' activation menu, and drag-resizing with a rubber-band frame. Appearance comes from a
' BorderDetailClass object. Its change events run RefreshControl, which rebuilds the cached pen
' and colours and forces a relayout; the Paint handler then draws the layers in a fixed order and
' positions the header buttons. Collapsing goes through ToggleBorderState, which shrinks the
' bounds to the header strip, hides the user's child controls and shows the collapse panel, while
' OpenRectangle holds the bounds to return to. OnCreateControl must run before any drag or paint,
' because it creates the rubber-band panels in the parent and fills the cached colours.
Imports System.ComponentModel

<System.Serializable()> _
<Drawing.ToolboxBitmap(GetType(Panel))> _
<ComponentModel.DefaultProperty("BorderDetails")> _
Partial Public Class BorderContainer
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Where the header image sits: Left puts it at x = 4, Center in the middle of the width, and
    ''' Right just left of the header buttons.
    ''' </summary>
    Public Enum HeaderAlignmentType
        Left
        Center
        Right
    End Enum

    ''' <summary>
    ''' Collapse state. NotCollapsable hides the collapse button, and as ToggleBorderState's default
    ''' argument it means "toggle".
    ''' </summary>
    Public Enum ResizeType
        NotCollapsable = -1
        Opened = 0
        Closed = 1
    End Enum

    ''' <summary>
    ''' Orientation of the collapsed strip. Horizontal is used for top, bottom or undocked; Vertical
    ''' is used for left or right docking, where header text is drawn rotated and the header image
    ''' is not drawn.
    ''' </summary>
    Public Enum ResizePosition
        Horizontal
        Vertical
    End Enum

    ''' <summary>
    ''' Size in pixels at which every header button image is drawn. One layout slot per button is
    ''' BUTTON_WIDTH + ButtonGap.
    ''' </summary>
    Const BUTTON_WIDTH As Integer = 17
    Const BUTTON_HEIGHT As Integer = 19

#Region "Private Variables"

    ''' <summary>
    ''' Fixed at zero; the line painters write their coordinates relative to these.
    ''' </summary>
    Private Const _PLeft As Integer = 0
    Private Const _PTop As Integer = 0

    ''' <summary>
    ''' Last pixel column and row (size minus one), so lines drawn at them stay inside the control.
    ''' SetMyBounds recomputes both at the start of every paint, so these initial values never reach
    ''' the drawing code.
    ''' </summary>
    Private _PWidth As Integer = Me.Width - 1
    Private _PHeight As Integer = Me.Height - 1
    ''' <summary>
    ''' Height of the top region that the band and line painters work below: the header height, or,
    ''' with no header, the inner border width plus one for a top outline.
    ''' </summary>
    Private _PHeadHeight As Integer = 0

    ''' <summary>
    ''' Holds all appearance settings. The constructor and OnCreateControl read from this instance,
    ''' and its change events drive RefreshControl.
    ''' </summary>
    Private _BorderDetails As New BorderDetailClass
    ''' <summary>
    ''' Snapshot of the child controls hidden by a collapse, with their earlier visibility, replayed
    ''' on reopen.
    ''' </summary>
    Private _ContainerControls As New ContainerControls

    Private _bcCollapsePanel As Panel
    Private _BorderPen As Pen
    ''' <summary>
    ''' Colours resolved through ColorUtilities.GetColor and cached by OnCreateControl and
    ''' RefreshControl, so the paint code does not convert them on every paint.
    ''' </summary>
    Private _HeaderColorBegin, _HeaderColorCenter, _HeaderColorEnd As Color
    Private _BGColorBegin, _BGColorCenter, _BGColorEnd As Color
    ''' <summary>
    ''' Set by SetRounds: which top corners are rounded for the current dock.
    ''' </summary>
    Private _RoundLeft, _RoundRight As Boolean
    Private _AutoRefresh As Boolean = True
    Private _AllowResize As Boolean = True
    Private _bcAutoCollapse As Boolean = True

    Private _HeaderImage As Image
    Private _HeaderImageAlign As HeaderAlignmentType = HeaderAlignmentType.Left
    ''' <summary>
    ''' The initializer reads CurrentState, whose getter returns this same field while it still
    ''' holds its default 0, so the control starts Opened.
    ''' </summary>
    Private _HideState As ResizeType = CurrentState
    Private _HidePosition As ResizePosition = ResizePosition.Horizontal
    ''' <summary>
    ''' Bounds to restore on reopening. Paint keeps it current while the control is not Closed.
    ''' </summary>
    Private _CreationRectangle As New System.Drawing.Rectangle

    Private _HasCloseBeenAdded As Boolean = False
    Private _HasCollapseBeenAdded As Boolean = False

    ''' <summary>
    ''' Indexes into the header button image list. Collapse images come in groups of three (normal,
    ''' over, down), one group per arrow direction, picked by _CollapseImageOffset 0, 3, 6 or 9, so
    ''' they occupy 0 to 11. Activation uses 12 to 14 and close uses 15 to 17.
    ''' </summary>
    Private Const Collapse_NORMAL_IMG = 0
    Private Const Collapse_OVER_IMG = 1
    Private Const Collapse_DOWN_IMG = 2
    Private Const Activation_NORMAL_IMG = 12
    Private Const Activation_OVER_IMG = 13
    Private Const Activation_DOWN_IMG = 14
    Private Const CLOSE_NORMAL_IMG = 15
    Private Const CLOSE_OVER_IMG = 16
    Private Const CLOSE_DOWN_IMG = 17

#End Region

#Region "Events and Delegates"
    ''' <summary>
    ''' Raised at the end of ToggleBorderState with the state just entered, Opened or Closed.
    ''' </summary>
    Public Event Resized(ByVal SizeType As ResizeType)
    ''' <summary>
    ''' Both header events are raised from the container's Click and DoubleClick only while
    ''' _MouseInHeader is set.
    ''' </summary>
    Public Event HeaderDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event HeaderClick(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' sender is the activation button, and the coordinates are translated into this control's
    ''' space.
    ''' </summary>
    Public Event ActivationClicked(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Event ActivationMenuOpened(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ActivationMenuClosed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
    Public Event CloseClicked(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Arguments are the applied bounds minus the bounds before the drag, in the order top, left,
    ''' height, width.
    ''' </summary>
    Public Event DragResizeComplete(ByVal TopChange As Integer, ByVal LeftChange As Integer, ByVal HeightChange As Integer, ByVal WidthChange As Integer)
    ''' <summary>
    ''' Raised on every rubber-band update with the bounds the control would take if the mouse were
    ''' released now.
    ''' </summary>
    Public Event DragResizing(ByVal NewBounds As System.Drawing.Rectangle)
    ''' <summary>
    ''' Raised when a drag starts, and also by MouseMove when the mouse moves with a button held
    ''' outside a drag.
    ''' </summary>
    Public Event DragResizingBegin()

#End Region

    ''' <summary>
    ''' Serialized as content, so the designer writes the panel's own properties. This is the strip
    ''' shown beside the collapse button while collapsed.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property CollapsePanel() As Panel
        Get
            Return _bcCollapsePanel
        End Get
        Set(ByVal value As Panel)
            _bcCollapsePanel = value
        End Set
    End Property

    ''' <summary>
    ''' Read only by the header double-click handler; the collapse button toggles on its own
    ''' ShowCollapse check instead.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "True"), _
    NotifyParentProperty(True), _
    RefreshProperties(RefreshProperties.All), _
    Description("If True, the Border Control will collapse when the Header is Double-Clicked")> _
    Public Property AutoCollapse() As Boolean
        Get
            Return _bcAutoCollapse
        End Get
        Set(ByVal value As Boolean)
            _bcAutoCollapse = value
        End Set
    End Property

    ''' <summary>
    ''' Also gates the relayout and repaint in RefreshControl, so turning it off lets many
    ''' BorderDetails changes apply without repainting each time. Turning it back on repaints at
    ''' once.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "True"), _
    NotifyParentProperty(True), _
    RefreshProperties(RefreshProperties.All), _
    Description("If True the control will repaint everytime a property is changed that effects the look-and-feel of the control.")> _
    Public Property AutoRefresh() As Boolean
        Get
            Return _AutoRefresh
        End Get
        Set(ByVal value As Boolean)
            _AutoRefresh = value
            If _AutoRefresh Then Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Replacing the object repaints. The change handlers are attached in OnCreateControl to
    ''' whichever instance is held at that moment.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    TypeConverter(GetType(BorderDetailConverter))> _
    Public Property BorderDetails() As BorderDetailClass
        Get
            Return _BorderDetails
        End Get
        Set(ByVal value As BorderDetailClass)
            _BorderDetails = value : Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Shrinks the client area by the padding, each visible outline (1 pixel), the inner border
    ''' frame, the inner resize bands and the header, so WinForms lays out docked children inside
    ''' the painted chrome. Example: size 200x100, no padding, all outlines shown, InnerBorder on,
    ''' InnerBorderWidth 4 with left, right and bottom bands, header 20. Then x = 1 + 1 + 4 = 6,
    ''' width = 200 - 2 - 2 - 8 = 188, y = 1 + 1 + 20 - 1 = 21, height = 100 - 2 - 2 - 4 - 20 + 1 =
    ''' 73.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayRectangle() As System.Drawing.Rectangle
        Get
            Dim bb As System.Drawing.Rectangle
            Dim ContainerPadding As Padding = Me.Padding

            Dim xl As Integer = ContainerPadding.Left
            Dim yt As Integer = ContainerPadding.Top
            Dim ContainerHeight As Integer = Me.Height - (ContainerPadding.Bottom + ContainerPadding.Top)
            Dim ContainerWidth As Integer = Me.Width - (ContainerPadding.Right + ContainerPadding.Left)

            If _BorderDetails.BorderLines.ShowLeftOutLine Then xl += 1 : ContainerWidth -= 1
            If _BorderDetails.BorderLines.ShowTopOutLine Then yt += 1 : ContainerHeight -= 1
            If _BorderDetails.BorderLines.ShowRightOutLine Then ContainerWidth -= 1
            If _BorderDetails.BorderLines.ShowBottomOutLine Then ContainerHeight -= 1

            If _BorderDetails.InnerBorderWidth > 0 Then
                If _BorderDetails.BorderLines.InnerBorder Then yt += 1 : ContainerHeight -= 2 : xl += 1 : ContainerWidth -= 2
                If _BorderDetails.BorderLines.InnerPanelShowLeft Then xl += _BorderDetails.InnerBorderWidth : ContainerWidth -= _BorderDetails.InnerBorderWidth
                If _BorderDetails.BorderLines.InnerPanelShowRight Then ContainerWidth -= _BorderDetails.InnerBorderWidth
                If _BorderDetails.BorderLines.InnerPanelShowBottom Then ContainerHeight -= _BorderDetails.InnerBorderWidth
            End If

            If _BorderDetails.DisplayHeader Then
                yt += _BorderDetails.HeaderDetails.HeaderHeight
                ContainerHeight -= _BorderDetails.HeaderDetails.HeaderHeight
                ' The header height is counted from y 0, so it already covers the top outline row;
                ' the pixel added for that outline is given back.
                If (_BorderDetails.BorderLines.ShowTopOutLine And _BorderDetails.InnerBorderWidth > 0) Then yt -= 1 : ContainerHeight += 1
            Else
                ' Without a header, a positive InnerBorderWidth reserves a top band of that width
                ' whatever InnerPanelShowTop says.
                If _BorderDetails.InnerBorderWidth > 0 Then yt += _BorderDetails.InnerBorderWidth : ContainerHeight -= _BorderDetails.InnerBorderWidth
            End If

            bb = New System.Drawing.Rectangle(xl, yt, ContainerWidth, ContainerHeight)
            Return bb
        End Get
    End Property

    <Category("Header"), _
    Description("Position the control is in when the form loads"), _
    DefaultValue(GetType(ResizeType), "Opened")> _
    Public Property CurrentState() As ResizeType
        Get
            Return _HideState
        End Get
        Set(ByVal value As ResizeType)
            ' Only a real change acts. Closed or Opened re-enables the collapse button and moves
            ' the control into that state through ToggleBorderState. NotCollapsable only hides the
            ' button and leaves the bounds alone, so choosing it while collapsed keeps the
            ' collapsed size.
            If _HideState <> value Then
                _HideState = value
                Select Case value
                    Case ResizeType.Closed, ResizeType.Opened
                        _BorderDetails.HeaderDetails.ShowCollapse = True
                        ToggleBorderState(value)
                    Case ResizeType.NotCollapsable
                        _BorderDetails.HeaderDetails.ShowCollapse = False
                End Select : Me.Refresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid. It is written by the constructor, by Paint while open and by
    ''' callers, and it is read when reopening.
    ''' </summary>
    <Browsable(False)> _
    Public Property OpenRectangle() As Drawing.Rectangle
        Get
            Return _CreationRectangle
        End Get
        Set(ByVal value As Drawing.Rectangle)
            _CreationRectangle = value
        End Set
    End Property

    <Category("Header"), _
    Description("Header Image")> _
    Public Property HeaderImage() As Image
        Get
            Return _HeaderImage
        End Get
        Set(ByVal value As Image)
            _HeaderImage = value : Me.Refresh()
        End Set
    End Property

    <Category("Header"), _
    Description("Header image alignment"), _
    DefaultValue(GetType(HeaderAlignmentType), "Left")> _
    Public Property HeaderImageAlignment() As HeaderAlignmentType
        Get
            Return _HeaderImageAlign
        End Get
        Set(ByVal value As HeaderAlignmentType)
            _HeaderImageAlign = value : Me.Refresh()
        End Set
    End Property


    ''' <summary>
    ''' When False, MouseMove exits before updating the cursor, the edge flags and the header hit
    ''' flag, and MouseDown starts no drag.
    ''' </summary>
    Public Property AllowResize() As Boolean
        Get
            Return _AllowResize
        End Get
        Set(ByVal value As Boolean)
            _AllowResize = value
        End Set
    End Property

#Region "Hide Disabled Events"

    ''' <summary>
    ''' Each property in this region hides an inherited property from the property grid while still
    ''' forwarding reads and writes to the base Panel.
    ''' </summary>
    <Browsable(False)> _
    Public Shadows Property AccessibleDescription()
        Get
            Return MyBase.AccessibleDescription
        End Get
        Set(ByVal Value)
            MyBase.AccessibleDescription = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AccessibleName()
        Get
            Return MyBase.AccessibleName
        End Get
        Set(ByVal Value)
            MyBase.AccessibleName = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AccessibleRole()
        Get
            Return MyBase.AccessibleRole
        End Get
        Set(ByVal Value)
            MyBase.AccessibleRole = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AutoScroll()
        Get
            Return MyBase.AutoScroll
        End Get
        Set(ByVal Value)
            MyBase.AutoScroll = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AutoScrollMargin()
        Get
            Return MyBase.AutoScrollMargin
        End Get
        Set(ByVal Value)
            MyBase.AutoScrollMargin = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AutoScrollMinSize()
        Get
            Return MyBase.AutoScrollMinSize
        End Get
        Set(ByVal Value)
            MyBase.AutoScrollMinSize = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AutoSize()
        Get
            Return MyBase.AutoSize
        End Get
        Set(ByVal Value)
            MyBase.AutoSize = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AutoSizeMode()
        Get
            Return MyBase.AutoSizeMode
        End Get
        Set(ByVal Value)
            MyBase.AutoSizeMode = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property ImeMode()
        Get
            Return MyBase.ImeMode
        End Get
        Set(ByVal Value)
            MyBase.ImeMode = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides Property RightToLeft() As RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(ByVal Value As RightToLeft)
            MyBase.RightToLeft = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property UseWaitCursor()
        Get
            Return MyBase.UseWaitCursor
        End Get
        Set(ByVal Value)
            MyBase.UseWaitCursor = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides Property ContextMenuStrip() As ContextMenuStrip
        Get
            Return MyBase.ContextMenuStrip
        End Get
        Set(ByVal Value As ContextMenuStrip)
            MyBase.ContextMenuStrip = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BorderStyle() As BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            MyBase.BorderStyle = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BackgroundImageLayout() As ImageLayout
        Get
            Return MyBase.BackgroundImageLayout
        End Get
        Set(ByVal Value As ImageLayout)
            MyBase.BackgroundImageLayout = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BackgroundImage() As Image
        Get
            Return MyBase.BackgroundImage
        End Get
        Set(ByVal Value As Image)
            MyBase.BackgroundImage = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Creates the collapse panel hidden, adds the three header buttons and the panel as children,
    ''' and runs the BorderDetails setter once to repaint. ResizeRedraw makes every size change
    ''' repaint the whole control, which the painting needs because every layer is computed from the
    ''' full width and height.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        _bcCollapsePanel = New Panel
        _bcCollapsePanel.SendToBack()
        _bcCollapsePanel.Visible = False

        Me.Controls.Add(_bcClose)
        Me.Controls.Add(_bcCollapse)
        Me.Controls.Add(_bcActivation)
        Me.Controls.Add(_bcCollapsePanel)
        Me.BorderDetails = _BorderDetails
        Me.ResizeRedraw = True

        ' Seeds the restore bounds so that a collapse before the first paint still has bounds to
        ' reopen to.
        OpenRectangle = Me.Bounds
    End Sub

#Region "Controls and Overrides"

    ''' <summary>
    ''' Runs once the control is created inside its parent. The rubber-band panels are added to the
    ''' parent rather than to this control, so the drag frame can be drawn outside this control's
    ''' bounds and above its siblings. Me.Parent must already be set at this point.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()

        _RubberTop = New Panel
        _RubberTop.Height = _RubberSize
        _RubberTop.Width = 0
        _RubberTop.Visible = False
        Me.Parent.Controls.Add(_RubberTop)
        _RubberTop.BringToFront()
        AddHandler _RubberTop.Paint, AddressOf RubberTopPaint

        _RubberLeft = New Panel
        _RubberLeft.Height = 0
        _RubberLeft.Width = _RubberSize
        _RubberLeft.Visible = False
        Me.Parent.Controls.Add(_RubberLeft)
        _RubberLeft.BringToFront()
        AddHandler _RubberLeft.Paint, AddressOf RubberLeftPaint

        _RubberRight = New Panel
        _RubberRight.Height = 0
        _RubberRight.Width = _RubberSize
        _RubberRight.Visible = False
        Me.Parent.Controls.Add(_RubberRight)
        _RubberRight.BringToFront()
        AddHandler _RubberRight.Paint, AddressOf RubberRightPaint

        _RubberBottom = New Panel
        _RubberBottom.Height = _RubberSize
        _RubberBottom.Width = 0
        _RubberBottom.Visible = False
        Me.Parent.Controls.Add(_RubberBottom)
        _RubberBottom.BringToFront()
        AddHandler _RubberBottom.Paint, AddressOf RubberBottomPaint

        ' Any change in the details, their border lines or their header details reruns
        ' RefreshControl. The activation menu's open and close events are relayed as this
        ' control's own events.
        AddHandler _BorderDetails.BorderDetailsChanged, AddressOf RefreshControl
        AddHandler _BorderDetails.BorderLines.BorderLinesChanged, AddressOf RefreshControl
        AddHandler _BorderDetails.HeaderDetails.HeaderDetailsChanged, AddressOf RefreshControl

        AddHandler _BorderDetails.HeaderDetails.ActivationMenu.Opened, AddressOf amOpened
        AddHandler _BorderDetails.HeaderDetails.ActivationMenu.Closed, AddressOf amClosed

        ' Brush for the rubber bands, tiled from the hatch image.
        _RubberBrush = New TextureBrush(hatch.Image)
        _BorderPen = New Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))

        _HeaderColorBegin = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorBegin)
        _HeaderColorCenter = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorCenter)
        _HeaderColorEnd = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorEnd)

        _BGColorBegin = ColorUtilities.GetColor(_BorderDetails.bgColorBegin)
        _BGColorCenter = ColorUtilities.GetColor(_BorderDetails.bgColorCenter)
        _BGColorEnd = ColorUtilities.GetColor(_BorderDetails.bgColorEnd)

        SetRounds()

        MyBase.OnCreateControl()
    End Sub

    ''' <summary>
    ''' Relays the activation menu's Opened event with the menu as sender.
    ''' </summary>
    Private Sub amOpened(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ActivationMenuOpened(sender, e)
    End Sub

    Private Sub amClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        RaiseEvent ActivationMenuClosed(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds every cached drawing object from BorderDetails, then relayouts and repaints when
    ''' AutoRefresh is on. The old border pen is disposed before the new one replaces it.
    ''' </summary>
    Private Sub RefreshControl()
        SetRounds()

        ' A zero header height forces DisplayHeader off, so layout and painting treat the control
        ' as headerless. It is assigned only while still on, because the assignment raises
        ' BorderDetailsChanged, which runs this again.
        If _BorderDetails.HeaderDetails.HeaderHeight = 0 And _BorderDetails.DisplayHeader Then _BorderDetails.DisplayHeader = False

        If _BorderPen IsNot Nothing Then _BorderPen.Dispose()
        _BorderPen = New Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))

        _HeaderColorBegin = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorBegin)
        _HeaderColorCenter = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorCenter)
        _HeaderColorEnd = ColorUtilities.GetColor(_BorderDetails.HeaderDetails.bgColorEnd)

        _BGColorBegin = ColorUtilities.GetColor(_BorderDetails.bgColorBegin)
        _BGColorCenter = ColorUtilities.GetColor(_BorderDetails.bgColorCenter)
        _BGColorEnd = ColorUtilities.GetColor(_BorderDetails.bgColorEnd)


        If _AutoRefresh Then
            ' A Fill-docked control cannot collapse (double-click and PaintCollapseButton both
            ' exclude Fill), so its collapse button is switched off.
            If Me.Dock = DockStyle.Fill And _BorderDetails.HeaderDetails.ShowCollapse Then
                BorderDetails.HeaderDetails.ShowCollapse = False
            End If
            ' Shrinking and restoring the width by one pixel makes WinForms run a resize and
            ' layout pass. Docked children are then placed again against the DisplayRectangle that
            ' the new settings produce, and Refresh repaints at once.
            Me.Width = Me.Width - 1
            Me.Width = Me.Width + 1
            Me.Refresh()
        End If
    End Sub

#Region "Chrome Background"

    ''' <summary>
    ''' Only corners whose side is not pressed against the parent's edge are rounded. Docked left
    ''' rounds only the right corner, docked right only the left, docked top or fill neither, and
    ''' bottom or undocked both. PaintHeaderBackground and PaintOuterBorder follow these flags.
    ''' </summary>
    Private Sub SetRounds()
        If _BorderDetails.HeaderDetails.RoundedCorners Then
            Select Case Me.Dock
                Case DockStyle.Left
                    _RoundLeft = False
                    _RoundRight = True
                Case DockStyle.Right
                    _RoundRight = False
                    _RoundLeft = True
                Case DockStyle.Top, DockStyle.Fill
                    _RoundLeft = False
                    _RoundRight = False
                Case Else
                    _RoundLeft = True
                    _RoundRight = True
            End Select
        Else
            _RoundLeft = False
            _RoundRight = False
        End If
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Set by MouseMove when the pointer's y lies within the header height; Click and DoubleClick
    ''' use it to decide whether the header was hit.
    ''' </summary>
    Private _MouseInHeader As Boolean

    Private Sub BorderContainer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        If _MouseInHeader Then
            RaiseEvent HeaderClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Rounding and the collapse arrow's direction both depend on the dock, so both are recomputed
    ''' and the button is repainted.
    ''' </summary>
    Private Sub BorderContainer_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DockChanged
        SetRounds() : _CollapseRect = Nothing : _bcCollapse.Refresh()
    End Sub

    ''' <summary>
    ''' A header double-click toggles only when AutoCollapse is on, but HeaderDoubleClick is raised
    ''' either way. Fill docking ignores double-clicks entirely.
    ''' </summary>
    Private Sub BorderContainer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        If _MouseInHeader And Me.Dock <> DockStyle.Fill Then
            If _bcAutoCollapse Then ToggleBorderState()
            RaiseEvent HeaderDoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' While collapsed, keeps the collapse panel sized to the strip after any size change, for
    ''' example when the parent resizes a docked control.
    ''' </summary>
    Private Sub BorderContainer_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Not IsNothing(_bcCollapsePanel) Then
            If _HideState = ResizeType.Closed Then
                Dim tmp As New Rectangle
                SetCollapsePanelSize(tmp)
                _bcCollapsePanel.Bounds = tmp
            End If
        End If
    End Sub

#End Region

#Region "Painting"

    ''' <summary>
    ''' Draws in layers: the header (or, with no header, hides the buttons), the client background,
    ''' the inner border frame or header separator, and finally the outer border, so its lines sit
    ''' on top. It is Overridable, so a subclass can replace the whole sequence.
    ''' </summary>
    Public Overridable Overloads Sub BorderContainer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        SetMyBounds()

        If _BorderDetails.DisplayHeader Then
            PaintHeader(e)
        Else
            _bcClose.Visible = False
            _bcActivation.Visible = False
            _bcCollapse.Visible = False
            ' Without a header, the top offset used by the band and line painters is the top
            ' band's width plus the top outline.
            _PHeadHeight = _BorderDetails.InnerBorderWidth
            If _BorderDetails.BorderLines.ShowTopOutLine Then _PHeadHeight += 1
        End If

        PaintClientArea(e)
        ' With no header, the bands are filled here instead, after the client area, which covers
        ' the top band's rows.
        If Not _BorderDetails.DisplayHeader Then PaintResizeBorder(e)

        ' PaintInnerBorder draws its own separator, so the plain separator is drawn only when
        ' there is a header and no inner border.
        If _BorderDetails.BorderLines.InnerBorder And _BorderDetails.InnerBorderWidth > 0 Then
            PaintInnerBorder(e)
        ElseIf _BorderDetails.DisplayHeader Then
            PaintSepLine(e)
        End If

        PaintOuterBorder(e)

        ' Only open bounds are recorded, so reopening returns to the last size seen while open.
        If _HideState <> ResizeType.Closed Then OpenRectangle = Me.Bounds
    End Sub

    ''' <summary>
    ''' Recomputes the last pixel coordinates before each paint. When collapsed with no right
    ''' outline, the width grows by one so the header fill and the button placement reach the very
    ''' last column.
    ''' </summary>
    Private Sub SetMyBounds()
        _PWidth = Me.Width - 1
        _PHeight = Me.Height - 1
        If Not _BorderDetails.BorderLines.ShowRightOutLine And _HideState = ResizeType.Closed Then
            _PWidth += 1
        End If

    End Sub

#Region "Header"

    ''' <summary>
    ''' LeftPie and RightPie are squares of side 2 x RoundSize at the top corners. FillPie from 180
    ''' degrees for 90 gives the top-left quarter, and from -90 the top-right. Example: RoundSize 5
    ''' and width 200 give 10x10 pies at x 0 and x 190.
    ''' </summary>
    Private Sub PaintHeader(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LeftPie As Rectangle
        Dim RightPie As Rectangle

        If _BorderDetails.HeaderDetails.RoundedCorners = True Then
            LeftPie.X = 0
            LeftPie.Y = 0
            LeftPie.Width = _BorderDetails.HeaderDetails.RoundSize * 2
            LeftPie.Height = _BorderDetails.HeaderDetails.RoundSize * 2

            RightPie.X = Me.Bounds.Width - (_BorderDetails.HeaderDetails.RoundSize * 2)
            RightPie.Y = 0
            RightPie.Width = _BorderDetails.HeaderDetails.RoundSize * 2
            RightPie.Height = _BorderDetails.HeaderDetails.RoundSize * 2
        End If

        _PHeadHeight = _BorderDetails.HeaderDetails.HeaderHeight

        ' The header is drawn only when the control is at least about as tall as the header. If it
        ' is shorter, nothing in the header, buttons included, is drawn or repositioned.
        If _PHeight >= _PHeadHeight - 1 Then

            If _HideState <> ResizeType.Closed Then
                PaintHeaderBackground(e, LeftPie, RightPie)
                PaintResizeBorder(e)
            Else
                ' Collapsed: a flat fill in the header end colour, rounded at both corners
                ' whatever the dock. With RoundSize 5 and header 20, the middle rectangle starts
                ' at x 5 with its width reduced by 10, and two side strips cover y 5 to 20 beneath
                ' the pies.
                Dim hb As New Rectangle(0, 0, Me.Bounds.Width, _PHeadHeight)
                Dim sb As New SolidBrush(_HeaderColorEnd)

                If _BorderDetails.HeaderDetails.RoundedCorners Then hb.X += _BorderDetails.HeaderDetails.RoundSize : hb.Width -= _BorderDetails.HeaderDetails.RoundSize * 2
                e.Graphics.FillRectangle(sb, hb)

                If _BorderDetails.HeaderDetails.RoundedCorners Then
                    e.Graphics.FillPie(sb, LeftPie, 180, 90)
                    e.Graphics.FillPie(sb, RightPie, -90, 90)


                    If _BorderDetails.HeaderDetails.RoundSize < _BorderDetails.HeaderDetails.HeaderHeight Then
                        e.Graphics.FillRectangle(sb, 0, _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.HeaderHeight - _BorderDetails.HeaderDetails.RoundSize)
                        e.Graphics.FillRectangle(sb, RightPie.X + _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.HeaderHeight - _BorderDetails.HeaderDetails.RoundSize)
                    End If
                End If

                sb.Dispose() : sb = Nothing
                hb = Nothing
            End If

            ' bwidth starts at ButtonOffset and comes back from PaintHeaderImage grown by one slot
            ' per shown button, so the header text can stop before the buttons. The buttons are
            ' placed in the order close, collapse, activation, because each later one reads the
            ' earlier ones' Visible to shift further left.
            Dim bwidth As Integer = _BorderDetails.HeaderDetails.ButtonOffset
            Dim ShowImage As Boolean = True

            PaintHeaderImage(e, ShowImage, bwidth)
            PaintCloseButton()
            PaintCollapseButton()
            PaintActivationButton()
            PaintHeaderText(e, ShowImage, bwidth)
        End If

        LeftPie = Nothing

        RightPie = Nothing
    End Sub

    ''' <summary>
    ''' The background area starts below the header and is inset by each outline, each inner band
    ''' and the one-pixel inner border frame. InnerPanelShowTop is not applied here.
    ''' </summary>
    Private Sub PaintClientArea(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim cp As New Rectangle(0, 0, Me.Width, Me.Height)
        Dim ColorBend As Drawing2D.ColorBlend
        Dim lgm As Drawing2D.LinearGradientMode
        Dim lgb As Drawing2D.LinearGradientBrush

        If _BorderDetails.DisplayHeader Then
            cp.Y += _BorderDetails.HeaderDetails.HeaderHeight
            cp.Height -= _BorderDetails.HeaderDetails.HeaderHeight
        End If

        If _BorderDetails.BorderLines.ShowLeftOutLine Then cp.X += 1 : cp.Width -= 1
        If _BorderDetails.BorderLines.InnerPanelShowLeft Then cp.X += _BorderDetails.InnerBorderWidth : cp.Width -= _BorderDetails.InnerBorderWidth

        If _BorderDetails.BorderLines.ShowRightOutLine Then cp.Width -= 1
        If _BorderDetails.BorderLines.InnerPanelShowRight Then cp.Width -= _BorderDetails.InnerBorderWidth

        If _BorderDetails.BorderLines.ShowBottomOutLine Then cp.Height -= 1
        If _BorderDetails.BorderLines.InnerPanelShowBottom Then cp.Height -= _BorderDetails.InnerBorderWidth

        If _BorderDetails.BorderLines.InnerBorder Then
            cp.X += 1 : cp.Width -= 2
            cp.Y += 1 : cp.Height -= 2
        End If

        ' A gradient brush cannot be built over an empty rectangle, so nothing is painted when the
        ' insets use up the whole area.
        If cp.Width > 0 And cp.Height > 0 Then
            If _BorderDetails.bgGradientMode <> BorderDetailClass.GradientModeType.None Then
                ' Gradient modes other than None convert by value straight to LinearGradientMode.
                lgm = CType(_BorderDetails.bgGradientMode, System.Drawing.Drawing2D.LinearGradientMode)

                ' The brush starts with a single colour and gets its real three-stop blend from
                ' InterpolationColors: begin at 0, centre at bgGradientPercentage / 100 (50 gives
                ' 0.5), and end at 1.
                lgb = New Drawing2D.LinearGradientBrush(cp, _BGColorEnd, _BGColorEnd, lgm)

                ColorBend = New Drawing2D.ColorBlend(3)
                ColorBend.Positions(0) = 0.0F
                ColorBend.Colors(0) = _BGColorBegin
                ColorBend.Positions(1) = _BorderDetails.bgGradientPercentage / 100
                ColorBend.Colors(1) = _BGColorCenter
                ColorBend.Positions(2) = 1.0F
                ColorBend.Colors(2) = _BGColorEnd
                lgb.InterpolationColors = ColorBend
                e.Graphics.FillRectangle(lgb, cp)

                ColorBend = Nothing
                lgm = Nothing
                lgb.Dispose()
                lgb = Nothing
            Else
                Dim sb As New SolidBrush(_BGColorEnd)
                e.Graphics.FillRectangle(sb, cp)
                sb.Dispose() : sb = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' The brush is built over the full header width before hb is narrowed for rounded corners, so
    ''' the rectangle and the corner pies share one continuous gradient.
    ''' </summary>
    Private Sub PaintHeaderBackground(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal LeftPie As Rectangle, ByVal RightPie As Rectangle)
        Dim hb As New Rectangle(0, 0, Me.Bounds.Width, _PHeadHeight)
        Dim ColorBend As Drawing2D.ColorBlend
        Dim lgm As Drawing2D.LinearGradientMode
        Dim lgb As Drawing2D.LinearGradientBrush

        If _BorderDetails.HeaderDetails.bgGradientMode <> HeaderDetailClass.GradientModeType.None Then

            If hb.Height > 0 And hb.Width > 0 Then
                lgm = CType(_BorderDetails.HeaderDetails.bgGradientMode, System.Drawing.Drawing2D.LinearGradientMode)
                lgb = New Drawing2D.LinearGradientBrush(hb, _HeaderColorEnd, _HeaderColorEnd, lgm)

                ColorBend = New Drawing2D.ColorBlend(3)
                ColorBend.Positions(0) = 0.0F
                ColorBend.Colors(0) = _HeaderColorBegin
                ColorBend.Positions(1) = _BorderDetails.HeaderDetails.bgGradientPercentage / 100
                ColorBend.Colors(1) = _HeaderColorCenter
                ColorBend.Positions(2) = 1.0F
                ColorBend.Colors(2) = _HeaderColorEnd

                lgb.InterpolationColors = ColorBend

                ' Left rounding moves the start right by RoundSize and trims the width by the same
                ' amount; right rounding only trims. This leaves room for the pies.
                If _RoundLeft Then hb.X += _BorderDetails.HeaderDetails.RoundSize : hb.Width -= _BorderDetails.HeaderDetails.RoundSize
                If _RoundRight Then hb.Width -= _BorderDetails.HeaderDetails.RoundSize

                e.Graphics.FillRectangle(lgb, hb)

                If _BorderDetails.HeaderDetails.RoundedCorners Then
                    If _RoundLeft Then e.Graphics.FillPie(lgb, LeftPie, 180, 90)
                    If _RoundRight Then e.Graphics.FillPie(lgb, RightPie, -90, 90)

                    ' When the rounding is shorter than the header, the strip under each pie down
                    ' to the header's bottom is filled too.
                    If _BorderDetails.HeaderDetails.RoundSize < _BorderDetails.HeaderDetails.HeaderHeight Then
                        If _RoundLeft Then e.Graphics.FillRectangle(lgb, 0, _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.HeaderHeight - _BorderDetails.HeaderDetails.RoundSize)
                        If _RoundRight Then e.Graphics.FillRectangle(lgb, RightPie.X + _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.RoundSize, _BorderDetails.HeaderDetails.HeaderHeight - _BorderDetails.HeaderDetails.RoundSize)
                    End If
                End If

                ColorBend = Nothing
                lgm = Nothing
                lgb.Dispose() : lgb = Nothing
            End If
            hb = Nothing
        Else
            ' A solid header uses the end colour over the full width, with no corner rounding.
            Dim sb As New SolidBrush(_HeaderColorEnd)
            e.Graphics.FillRectangle(sb, hb)
            sb.Dispose() : sb = Nothing
        End If
        hb = Nothing
    End Sub

    ''' <summary>
    ''' Fills the inner resize bands in the header end colour, so they read as a continuation of the
    ''' header. Bands start at _PHeadHeight and step inward past any outline on their side, and the
    ''' top band is painted only when there is no header. Smoothing is turned off so the band edges
    ''' stay pixel-sharp, and these settings remain on the Graphics for the rest of this paint.
    ''' </summary>
    Private Sub PaintResizeBorder(ByVal e As System.Windows.Forms.PaintEventArgs)
        If _BorderDetails.InnerBorderWidth > 0 Then
            If _BorderDetails.BorderLines.InnerPanelShowBottom Or _
            _BorderDetails.BorderLines.InnerPanelShowLeft Or _
            _BorderDetails.BorderLines.InnerPanelShowRight Or _
            _BorderDetails.BorderLines.InnerPanelShowTop Then
                e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.None

                Dim br As RectangleF = Nothing
                Dim sb As New SolidBrush(_HeaderColorEnd)

                If _BorderDetails.BorderLines.InnerPanelShowLeft Then
                    br.X = 0
                    br.Y = _PHeadHeight
                    br.Width = _BorderDetails.InnerBorderWidth
                    br.Height = Me.Height - _PHeadHeight
                    If _BorderDetails.BorderLines.ShowLeftOutLine Then br.X += 1
                    e.Graphics.FillRectangle(sb, br)
                End If
                If _BorderDetails.BorderLines.InnerPanelShowBottom Then
                    br.X = 0
                    br.Y = Me.Height - _BorderDetails.InnerBorderWidth
                    br.Width = Me.Width + 1
                    br.Height = _BorderDetails.InnerBorderWidth
                    If _BorderDetails.BorderLines.ShowBottomOutLine Then br.Y -= 1
                    e.Graphics.FillRectangle(sb, br)
                End If
                If _BorderDetails.BorderLines.InnerPanelShowRight Then
                    br.X = _PWidth - _BorderDetails.InnerBorderWidth + 1
                    br.Y = _PHeadHeight
                    br.Width = _BorderDetails.InnerBorderWidth
                    br.Height = Me.Height - _BorderDetails.InnerBorderWidth
                    If _BorderDetails.BorderLines.ShowRightOutLine Then br.X -= 1
                    e.Graphics.FillRectangle(sb, br)
                End If
                If _BorderDetails.BorderLines.InnerPanelShowTop And Not (_BorderDetails.DisplayHeader) Then
                    br.X = 1
                    If _BorderDetails.BorderLines.ShowTopOutLine Then br.Y = 1 Else br.Y = 0
                    br.Width = Me.Width + 1
                    br.Height = _BorderDetails.InnerBorderWidth
                    e.Graphics.FillRectangle(sb, br)
                End If
                br = Nothing
                sb.Dispose() : sb = Nothing
            End If
        Else
            ' With no bands, a collapsed control docked left or right still gets a bottom strip
            ' InnerBorderWidth + 1 tall (one pixel when the width is 0) if the bottom band flag is
            ' on.
            If _HideState = ResizeType.Closed Then
                If (Me.Dock = DockStyle.Left Or Me.Dock = DockStyle.Right) Then
                    e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
                    e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.None

                    Dim br As RectangleF = Nothing
                    Dim sb As New SolidBrush(_HeaderColorEnd)

                    If _BorderDetails.BorderLines.InnerPanelShowBottom Then
                        br.X = 0
                        br.Y = Me.Height - _BorderDetails.InnerBorderWidth - 1
                        br.Width = _PWidth + 1
                        br.Height = _BorderDetails.InnerBorderWidth + 1
                        e.Graphics.FillRectangle(sb, br)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' ButtonWidth gains one slot (BUTTON_WIDTH + ButtonGap) per enabled header button, and
    ''' ShowImage reports whether an image was drawn; both are ByRef so PaintHeaderText sees them.
    ''' Example: offset 3, gap 2, with close and collapse enabled, gives 3 + 19 + 19 = 41.
    ''' </summary>
    Private Sub PaintHeaderImage(ByVal e As System.Windows.Forms.PaintEventArgs, ByRef ShowImage As Boolean, ByRef ButtonWidth As Integer)
        Dim ip As Drawing.RectangleF
        Dim ew As Integer

        If _BorderDetails.HeaderDetails.ShowActivationMenu Then ButtonWidth += BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
        If _BorderDetails.HeaderDetails.ShowClose Then ButtonWidth += BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap
        If _BorderDetails.HeaderDetails.ShowCollapse Then ButtonWidth += BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap

        If _HidePosition = ResizePosition.Horizontal Then
            If Not IsNothing(_HeaderImage) Then

                ' No image is drawn when the last column lies left of the button block's width.
                If _PWidth < ButtonWidth Then ShowImage = False
                If ShowImage Then
                    ip = New RectangleF
                    Select Case _HeaderImageAlign
                        Case HeaderAlignmentType.Center
                            ' Example: _PWidth 199 and an image 16 wide give 99.5 - 8 = 91.5,
                            ' which CInt rounds to even, giving x = 92.
                            ip.X = CInt(_PWidth / 2 - _HeaderImage.Width / 2)
                        Case HeaderAlignmentType.Right
                            ' Right alignment puts the image 3 pixels left of the button block.
                            ' With ButtonWidth 41 and a 16-pixel image, x = 199 - 60 = 139.
                            ew = ButtonWidth + _HeaderImage.Width + 3
                            ip.X = _PWidth - ew
                        Case Else
                            ip.X = 4
                    End Select
                    ' Centred vertically in the header, then moved one pixel lower.
                    ip.Y = CInt(_PHeadHeight / 2 - _HeaderImage.Height / 2) + 1
                    ip.Width = _HeaderImage.Width
                    ip.Height = _HeaderImage.Height
                    e.Graphics.DrawImage(_HeaderImage, ip)
                    ip = Nothing
                End If
            Else
                ShowImage = False
            End If
        Else
            ShowImage = False
        End If

    End Sub

    ''' <summary>
    ''' The close button takes the rightmost slot. With _PWidth 199, gap 2 and offset 3, left = 199
    ''' - 22 = 177, or one more with no right outline. It stays hidden while collapsed because
    ''' _CollapseToggle blocks showing it. Position is assigned only when it differs, so repainting
    ''' does not move the child on every paint.
    ''' </summary>
    Private Sub PaintCloseButton()
        Dim bleft As Integer

        If _BorderDetails.HeaderDetails.ShowClose Then
            bleft = _PWidth - (BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap + _BorderDetails.HeaderDetails.ButtonOffset)
            If Not _BorderDetails.BorderLines.ShowRightOutLine Then bleft += 1
            If Not _bcClose.Left = bleft Then _bcClose.Left = bleft
            If Not _bcClose.Top = 3 Then _bcClose.Top = 3
            If Not _CollapseToggle Then _bcClose.Visible = True
        Else
            _bcClose.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sits one slot left of the close button when that is visible. Example: _PWidth 199, gap 2,
    ''' offset 3, close visible gives pwidth 22 and left = 199 - 19 - 22 = 158. It is hidden when
    ''' docked Fill, when NotCollapsable, or when _PWidth does not exceed pwidth plus the close
    ''' button's width.
    ''' </summary>
    Private Sub PaintCollapseButton()
        Dim bleft As Integer
        Dim pwidth As Integer

        If _BorderDetails.HeaderDetails.ShowCollapse And CurrentState <> ResizeType.NotCollapsable Then
            If Not Me.Dock = DockStyle.Fill Then
                pwidth = _BorderDetails.HeaderDetails.ButtonOffset
                If _bcClose.Visible Then pwidth += (BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap)
                bleft = _PWidth - (BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap) - pwidth
                If Not _BorderDetails.BorderLines.ShowRightOutLine Then bleft += 1
                If _PWidth > (pwidth + _bcClose.Width) Then
                    ' Collapsed and docked left or right, the button keeps the centred position
                    ' that ToggleBorderState gave it in the narrow strip.
                    If _HideState = ResizeType.Closed Then
                        If Not (Me.Dock = DockStyle.Left Or Me.Dock = DockStyle.Right) Then
                            If _bcCollapse.Left <> bleft Then _bcCollapse.Left = bleft
                        End If
                    Else
                        If _bcCollapse.Left <> bleft Then _bcCollapse.Left = bleft
                    End If
                    If _bcCollapse.Top <> 3 Then _bcCollapse.Top = 3
                    If Not (_bcCollapse.Visible) Then _bcCollapse.Visible = True
                Else
                    _bcCollapse.Visible = False
                End If
            Else
                _bcCollapse.Visible = False
            End If
        Else
            _bcCollapse.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Never shown while collapsed. Its own slot is counted first, then one more slot for each
    ''' visible close or collapse button, so it sits left of both. With all three, gap 2, offset 3
    ''' and _PWidth 199: pwidth = 22 + 19 + 19 = 60, so left = 139. It relies on the Visible values
    ''' set by the two painters called before it.
    ''' </summary>
    Private Sub PaintActivationButton()
        Dim bleft As Integer
        Dim pwidth As Integer

        If CurrentState <> ResizeType.Closed And _BorderDetails.HeaderDetails.ShowActivationMenu Then
            pwidth = BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap + _BorderDetails.HeaderDetails.ButtonOffset
            If _bcClose.Visible Then pwidth += (BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap)
            If _bcCollapse.Visible Then pwidth += (BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap)
            bleft = _PWidth - pwidth
            If Not _BorderDetails.BorderLines.ShowRightOutLine Then bleft += 1
            If _PWidth > (pwidth + _bcClose.Width) Then
                If _bcActivation.Left <> bleft Then _bcActivation.Left = bleft
                If _bcActivation.Top <> 3 Then _bcActivation.Top = 3
                _bcActivation.Visible = True
            Else
                _bcActivation.Visible = False
            End If
        Else
            _bcActivation.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lays out the header text in a rectangle, trimmed with an ellipsis. While collapsed, the
    ''' orientation is worked out again from Dock, so left or right docking draws the text rotated
    ''' down the strip from y 30, below the collapse button. Otherwise the text starts after the
    ''' inner band, loses the button block's width, and moves past a left image and gap. Example:
    ''' _PWidth 199, band 4, ButtonWidth 41, left image 16, gap 2 gives x = 22 and width = 189 - 41
    ''' - 2 - 16 = 130.
    ''' </summary>
    Private Sub PaintHeaderText(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal ShowImage As Boolean, ByVal ButtonWidth As Integer)
        If _BorderDetails.HeaderDetails.Text <> "" Then
            If _HideState = ResizeType.Closed Then
                If Me.Dock = DockStyle.Left Or Me.Dock = DockStyle.Right Then
                    _HidePosition = ResizePosition.Vertical
                Else
                    _HidePosition = ResizePosition.Horizontal
                End If
            End If
            Dim tr As RectangleF = Nothing
            Dim ts As New StringFormat

            tr.X = 0
            tr.Y = 0
            tr.Width = _PWidth - 10
            tr.Height = _PHeadHeight - 2

            ts.Trimming = StringTrimming.EllipsisCharacter
            ' TextAlignment converts by value to StringAlignment.
            ts.Alignment = CType(_BorderDetails.HeaderDetails.TextAlignment, StringAlignment)
            ts.LineAlignment = StringAlignment.Center

            If _HidePosition = ResizePosition.Vertical Then
                ts.FormatFlags = StringFormatFlags.DirectionVertical Or StringFormatFlags.NoWrap

                tr.X = 0
                tr.Y = 30
                tr.Width = _PHeadHeight - 1
                tr.Height = _PHeight - 24
            Else
                ts.FormatFlags = StringFormatFlags.NoWrap

                tr.X = _BorderDetails.InnerBorderWidth
                tr.Y = 0
                ' Fonts larger than 8 points are shifted 2 pixels down.
                If Me.Font.Size > 8 Then tr.Y += 2
                tr.Width -= ButtonWidth

                If _HeaderImageAlign <> HeaderAlignmentType.Center Then
                    If ShowImage = True Then
                        If _HeaderImageAlign = HeaderAlignmentType.Left Then tr.X += _HeaderImage.Width + _BorderDetails.HeaderDetails.ButtonGap : tr.Width -= 2
                        tr.Width -= _HeaderImage.Width
                    End If
                End If

                tr.Height = _PHeadHeight - 1
            End If

            Dim tb As New SolidBrush(ColorUtilities.GetColor(_BorderDetails.HeaderDetails.ForegroundColor))

            If _BorderDetails.HeaderDetails.AntiAliasText Then
                e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                e.Graphics.TextContrast = 0
            End If

            ' The text is skipped when 10 pixels of width or fewer remain.
            If tr.Width > 10 Then e.Graphics.DrawString(_BorderDetails.HeaderDetails.Text, Me.Font, tb, tr, ts)
            tb.Dispose() : tb = Nothing
            ts.Dispose() : ts = Nothing
            tr = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Collapsed, only an approximation is drawn: the header's bottom line, plus either a divider 3
    ''' pixels left of the collapse button (top or bottom docking) or a line InnerBorderWidth above
    ''' the bottom (left or right docking). Open, it draws the separator and the left, right and
    ''' bottom lines that frame the client area inside the bands.
    ''' </summary>
    Private Sub PaintInnerBorder(ByVal e As System.Windows.Forms.PaintEventArgs)
        If _HideState = ResizeType.Closed Then
            'Paiting inner border if collapsed..sort of. not perfect
            Select Case Me.Dock
                Case DockStyle.Top, DockStyle.Bottom
                    e.Graphics.DrawLine(_BorderPen, _PLeft, _PTop + _PHeadHeight, _PLeft + _PWidth, _PTop + _PHeadHeight)
                    e.Graphics.DrawLine(_BorderPen, _bcCollapse.Left - 3, _PTop, _bcCollapse.Left - 3, _PTop + _PHeadHeight)
                Case DockStyle.Left, DockStyle.Right
                    e.Graphics.DrawLine(_BorderPen, _PLeft, _PTop + _PHeadHeight, _PLeft + _PWidth, _PTop + _PHeadHeight)
                    Dim LineY As Integer = _PHeight - _BorderDetails.InnerBorderWidth
                    e.Graphics.DrawLine(_BorderPen, _PLeft, LineY, _PLeft + _PWidth, LineY)
            End Select
        Else
            If _BorderDetails.InnerBorderWidth > 0 Then
                PaintSepLine(e)
                PaintLeftInnerLine(e)
                PaintRightInnerLine(e)
                PaintBottomInnerLine(e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Horizontal line under the header, spanning between the bands. Example: width 200, both
    ''' outlines shown, bands 4 gives a line from x 5 to x 194 at y = _PHeadHeight.
    ''' </summary>
    Private Sub PaintSepLine(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bp As New Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        Dim tl As Integer = 0
        Dim tr As Integer = _PLeft + Me.Width - 1
        Dim tt As Integer = _PTop + _PHeadHeight
        Dim tb As Integer = tt

        If _BorderDetails.BorderLines.ShowLeftOutLine Then tl += 1
        If _BorderDetails.BorderLines.InnerPanelShowLeft Then tl += _BorderDetails.InnerBorderWidth
        If _BorderDetails.BorderLines.ShowRightOutLine Then tr -= 1
        If _BorderDetails.BorderLines.InnerPanelShowRight Then tr -= _BorderDetails.InnerBorderWidth

        e.Graphics.DrawLine(bp, tl, tt, tr, tb)
        bp.Dispose()
        bp = Nothing
    End Sub

    ''' <summary>
    ''' Vertical line just inside the left band, from the header down to just above the bottom band.
    ''' With a left outline and band 4, x = 5.
    ''' </summary>
    Private Sub PaintLeftInnerLine(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bp As New Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        Dim tl As Integer = 0
        Dim tr As Integer = _PLeft
        Dim tt As Integer = _PTop + _PHeadHeight
        Dim tb As Integer = _PLeft + Me.Height - 1

        If _BorderDetails.BorderLines.ShowLeftOutLine Then tl += 1
        If _BorderDetails.BorderLines.InnerPanelShowLeft Then tl += _BorderDetails.InnerBorderWidth

        tr = tl

        If _BorderDetails.BorderLines.ShowBottomOutLine Then tb -= 1
        If _BorderDetails.BorderLines.InnerPanelShowBottom Then tb -= _BorderDetails.InnerBorderWidth

        e.Graphics.DrawLine(bp, tl, tt, tr, tb)
        bp.Dispose()
        bp = Nothing
    End Sub

    ''' <summary>
    ''' Mirror of the left line: x is _PWidth less the right outline and band, for example 199 - 1 -
    ''' 4 = 194.
    ''' </summary>
    Private Sub PaintRightInnerLine(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bp As New Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        Dim tl As Integer = _PLeft + _PWidth
        Dim tr As Integer = _PLeft
        Dim tt As Integer = _PTop + _PHeadHeight
        Dim tb As Integer = _PLeft + _PHeight

        If _BorderDetails.BorderLines.ShowRightOutLine Then tl -= 1
        If _BorderDetails.BorderLines.InnerPanelShowRight Then tl -= (_BorderDetails.InnerBorderWidth)

        tr = tl

        If _BorderDetails.BorderLines.ShowBottomOutLine Then tb -= 1
        If _BorderDetails.BorderLines.InnerPanelShowBottom Then tb -= _BorderDetails.InnerBorderWidth

        e.Graphics.DrawLine(bp, tl, tt, tr, tb)
        bp.Dispose()
        bp = Nothing
    End Sub

    ''' <summary>
    ''' Horizontal line above the bottom band. y is _PHeight less the bottom outline and band, for
    ''' example 99 - 1 - 4 = 94, and the line spans the same x range as the separator.
    ''' </summary>
    Private Sub PaintBottomInnerLine(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bp As New Pen(ColorUtilities.GetColor(_BorderDetails.BorderColor))
        Dim tl As Integer = 0
        Dim tt As Integer = _PHeight
        Dim tr As Integer = _PLeft + _PWidth
        Dim tb As Integer = tt

        If _BorderDetails.BorderLines.ShowBottomOutLine Then tt -= 1
        If _BorderDetails.BorderLines.InnerPanelShowBottom Then tt -= _BorderDetails.InnerBorderWidth

        tb = tt

        If _BorderDetails.BorderLines.ShowLeftOutLine Then tl += 1
        If _BorderDetails.BorderLines.InnerPanelShowLeft Then tl += _BorderDetails.InnerBorderWidth

        If _BorderDetails.BorderLines.ShowRightOutLine Then tr -= 1
        If _BorderDetails.BorderLines.InnerPanelShowRight Then tr -= _BorderDetails.InnerBorderWidth

        e.Graphics.DrawLine(bp, tl, tt, tr, tb)
        bp.Dispose()
        bp = Nothing
    End Sub

    ''' <summary>
    ''' Draws the outline last. With rounded corners, the top line is shortened by RoundSize at each
    ''' rounded side, and quarter arcs in a 2 x RoundSize box join it to the side lines, which start
    ''' at RoundSize. Antialiasing is on only for this part and is reset before the bottom line.
    ''' Without a top outline, the arcs move up one pixel, so their top row falls outside the
    ''' control.
    ''' </summary>
    Private Sub PaintOuterBorder(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim rsw As Integer
        Dim tl, tr As Integer

        If _BorderDetails.HeaderDetails.RoundedCorners Then
            rsw = _BorderDetails.HeaderDetails.RoundSize * 2
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Dim btop As Integer = 0
            If _BorderDetails.BorderLines.ShowTopOutLine Then
                tl = 0
                tr = _PLeft + _PWidth
                If _RoundLeft Then tl = _BorderDetails.HeaderDetails.RoundSize
                If _RoundRight Then tr = _PWidth - _BorderDetails.HeaderDetails.RoundSize
                e.Graphics.DrawLine(_BorderPen, tl, 0, tr, 0)
            Else
                btop -= 1
            End If

            If _BorderDetails.BorderLines.ShowLeftOutLine Then
                If _RoundLeft Then
                    e.Graphics.DrawArc(_BorderPen, 0, btop, rsw, rsw, 180, 90)
                    e.Graphics.DrawLine(_BorderPen, 0, _PTop + _BorderDetails.HeaderDetails.RoundSize, 0, _PTop + _PHeight)
                Else
                    e.Graphics.DrawLine(_BorderPen, 0, 0, 0, _PTop + _PHeight)
                End If
            End If

            If _BorderDetails.BorderLines.ShowRightOutLine Then
                If _RoundRight Then
                    e.Graphics.DrawArc(_BorderPen, _PWidth - rsw, btop, rsw, rsw, -90, 90)
                    e.Graphics.DrawLine(_BorderPen, _PLeft + _PWidth, _PTop + _BorderDetails.HeaderDetails.RoundSize, _PLeft + _PWidth, _PTop + _PHeight)
                Else
                    e.Graphics.DrawLine(_BorderPen, _PLeft + _PWidth, _PTop, _PLeft + _PWidth, _PTop + _PHeight)
                End If
            End If
        Else
            'Old Skool
            If _BorderDetails.BorderLines.ShowTopOutLine Then
                e.Graphics.DrawLine(_BorderPen, _PLeft, _PTop, _PLeft + _PWidth, _PTop)
            End If

            If _BorderDetails.BorderLines.ShowLeftOutLine Then
                e.Graphics.DrawLine(_BorderPen, _PLeft, _PTop, _PLeft, _PTop + _PHeight)
            End If

            If _BorderDetails.BorderLines.ShowRightOutLine Then
                e.Graphics.DrawLine(_BorderPen, _PLeft + _PWidth, _PTop, _PLeft + _PWidth, _PTop + _PHeight)
            End If
        End If

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default
        If _BorderDetails.BorderLines.ShowBottomOutLine Then
            e.Graphics.DrawLine(_BorderPen, _PLeft, _PTop + _PHeight, _PLeft + _PWidth, _PTop + _PHeight)
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Toggles by default, because NotCollapsable means "flip the current state". Passing Closed or
    ''' Opened forces that state: the Select below first sets _HideState to the opposite value so
    ''' the If that follows lands in the wanted branch. For example, SetState = Closed sets
    ''' _HideState to Opened, and the first branch then closes the control. CurrentState's setter
    ''' depends on this, since it has already stored the new value before it calls here. Closed
    ''' while already collapsed does nothing, so the hidden children are not recorded as hidden.
    ''' </summary>
    Public Sub ToggleBorderState(Optional ByVal SetState As ResizeType = ResizeType.NotCollapsable, Optional ByVal SomeText As String = "")
        ' A non-empty SomeText replaces the header text before the state changes.
        If SomeText <> "" Then _BorderDetails.HeaderDetails.Text = SomeText

        Select Case SetState
            Case ResizeType.Closed
                If _CollapseToggle Then Exit Sub
                _HideState = ResizeType.Opened
            Case ResizeType.Opened
                _HideState = ResizeType.Closed
        End Select

        If _HideState = ResizeType.Opened Then
            _HideState = ResizeType.Closed
            ' Children are hidden before the bounds shrink, and the close button is hidden for as
            ' long as the control stays collapsed.
            SetChildControlVisible(False)
            _CollapseToggle = True
            _bcClose.Visible = False

            Dim btmp As Rectangle = Me.Bounds

            ' The collapsed strip keeps the header plus one pixel for the bottom line. Docked top
            ' or undocked with header 20 gives height 21. Docked bottom drops that pixel when
            ' there is no bottom outline. Left or right docking sets the width instead, turning
            ' the header into a vertical strip. Fill is not listed, so its bounds keep their size.
            Select Case Me.Dock
                Case DockStyle.Bottom
                    If _BorderDetails.BorderLines.ShowBottomOutLine Then btmp.Height = _BorderDetails.HeaderDetails.HeaderHeight + 1 Else btmp.Height = _BorderDetails.HeaderDetails.HeaderHeight
                    _HidePosition = ResizePosition.Horizontal
                Case DockStyle.None, DockStyle.Top
                    btmp.Height = _BorderDetails.HeaderDetails.HeaderHeight + 1
                    _HidePosition = ResizePosition.Horizontal
                Case DockStyle.Left
                    btmp.Width = _BorderDetails.HeaderDetails.HeaderHeight + 1
                    _HidePosition = ResizePosition.Vertical
                Case DockStyle.Right
                    btmp.X = btmp.Width - _BorderDetails.HeaderDetails.HeaderHeight + 1
                    btmp.Width = _BorderDetails.HeaderDetails.HeaderHeight + 1
                    _HidePosition = ResizePosition.Vertical
            End Select
            ' Centres the collapse button across the strip's width. A width of 21 and a 17-pixel
            ' button give CInt(10.5) - CInt(8.5) = 10 - 8 = 2 under round-to-even. For left or
            ' right docking, PaintCollapseButton keeps this position.
            If _bcCollapse.Visible Then _bcCollapse.Left = CInt(btmp.Width / 2) - CInt(_bcCollapse.Width / 2)
            Me.Bounds = btmp

            ' The collapse panel is sized only while the collapse button is visible; otherwise it
            ' gets an empty rectangle.
            If _BorderDetails.HeaderDetails.ShowCollapsePanel Then
                Dim cprec As New Rectangle
                If _bcCollapse.Visible Then SetCollapsePanelSize(cprec)
                _bcCollapsePanel.Bounds = cprec
                _bcCollapsePanel.Visible = True
                _bcCollapsePanel.BringToFront()

            End If

            Me.Invalidate()
            btmp = Nothing
        Else
            ' Reopening restores the last open bounds, while the state is still Closed. Paint
            ' copies Bounds into OpenRectangle only while the control is not Closed, and showing
            ' the panel and children below can paint at once (Mono does), so the collapsed header
            ' strip never overwrites it.
            Me.Bounds = OpenRectangle

            _CollapseToggle = False
            _HideState = ResizeType.Opened
            _HidePosition = ResizePosition.Horizontal


            ' Hides the collapse panel, then gives each recorded child its earlier visibility
            ' back.
            _bcCollapsePanel.Visible = False
            SetChildControlVisible(True)
        End If
        ' Raised in both directions. A forced Closed while already collapsed returns earlier and
        ' raises nothing.
        RaiseEvent Resized(_HideState)
    End Sub

    ''' <summary>
    ''' Left or right docking: the panel fills the strip from 3 pixels below the collapse button to
    ''' the bottom, less the bottom outline and band, and is header height + 1 wide. Top or bottom
    ''' docking: it runs along the header from x 0, or 1 with a left outline, and stops short of the
    ''' collapse slot; width 200, gap 2 and a left outline give 200 - (5 + 19 + 1) = 175. Other
    ''' docks leave the rectangle as passed in.
    ''' </summary>
    Private Sub SetCollapsePanelSize(ByRef CollapseBounds As Rectangle)
        Select Case Me.Dock
            Case DockStyle.Left, DockStyle.Right
                CollapseBounds.X = 0
                CollapseBounds.Y = _bcCollapse.Top + _bcCollapse.Height + 3
                CollapseBounds.Height = Me.Height - (_bcCollapse.Top + _bcCollapse.Height + 3)
                CollapseBounds.Width = _BorderDetails.HeaderDetails.HeaderHeight + 1
                If _BorderDetails.BorderLines.ShowBottomOutLine Then CollapseBounds.Height -= 1
                If _BorderDetails.BorderLines.InnerPanelShowBottom Then CollapseBounds.Height -= _BorderDetails.InnerBorderWidth
            Case DockStyle.Bottom, DockStyle.Top
                CollapseBounds.X = 0
                CollapseBounds.Y = 0
                CollapseBounds.Height = _BorderDetails.HeaderDetails.HeaderHeight
                Dim tempWidth As Integer = 5
                If _BorderDetails.HeaderDetails.ShowCollapse Then tempWidth += (BUTTON_WIDTH + _BorderDetails.HeaderDetails.ButtonGap)
                If _BorderDetails.BorderLines.ShowLeftOutLine Then CollapseBounds.X = 1 : tempWidth += 1
                CollapseBounds.Width = Me.Width - tempWidth

        End Select
    End Sub

    ''' <summary>
    ''' Hiding clears the list, then records and hides every child whose lowercase name neither
    ''' starts with "_bc" nor is empty. The constructor's collapse panel has no Name, so the
    ''' empty-name rule skips it, and so does any unnamed user control. Showing replays only the
    ''' recorded states, so controls added while collapsed keep their own visibility.
    ''' </summary>
    Private Sub SetChildControlVisible(ByVal Status As Boolean)
        If Not Status Then
            _ContainerControls.Clear()
            For Each ctl As Control In Me.Controls
                Dim ctlname As String = ctl.Name.ToLower
                If Not Mid(ctlname, 1, 3) = "_bc" Then
                    If Not ctlname = "" Then
                        Dim ContainerControl As New ControlStructure
                        ContainerControl.CtrlName = ctlname : ContainerControl.Visible = ctl.Visible : ContainerControl.Ctrl = ctl
                        _ContainerControls.Add(ContainerControl)
                        ctl.Visible = False
                    End If
                End If
            Next
        Else
            For Each Ctrl As ControlStructure In _ContainerControls
                Ctrl.Ctrl.Visible = Ctrl.Visible
            Next
        End If
    End Sub

#Region "Close"

    Private Sub _bcClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcClose.Click
        RaiseEvent CloseClicked(sender, e)
    End Sub

    ''' <summary>
    ''' The press, hover and leave handlers only flip state flags and repaint the button. Hover is
    ''' set once per entry, so moves inside the button do not repaint it each time. A non-left press
    ''' clears the pressed state.
    ''' </summary>
    Private Sub _bcClose_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcClose.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _CloseMouseDown = True : _bcClose.Refresh()
        Else
            _CloseMouseDown = False
        End If
    End Sub

    Private Sub _bcClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcClose.MouseLeave
        _CloseMouseOver = False
        _bcClose.Refresh()
    End Sub

    Private Sub _bcClose_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcClose.MouseMove
        If Not _CloseMouseOver Then
            _CloseMouseOver = True
            _bcClose.Refresh()
        End If
    End Sub

    Private Sub _bcClose_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcClose.MouseUp
        _CloseMouseDown = False : _bcClose.Refresh()
    End Sub

    Private _CloseMouseDown As Boolean = False
    Private _CloseMouseOver As Boolean = False
    Private _CloseRect As RectangleF
    ''' <summary>
    ''' Chooses the down, over or normal image from the list by the hover and press flags, drawn at
    ''' the fixed button size.
    ''' </summary>
    Private Sub _bcClose_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _bcClose.Paint
        If IsNothing(_CloseRect) Then
            _CloseRect = New RectangleF
            _CloseRect.X = 0
            _CloseRect.Y = 0
            _CloseRect.Width = _bcClose.Width - 1
            _CloseRect.Height = _bcClose.Height - 1
        End If

        If _CloseMouseOver Then
            If _CloseMouseDown Then
                e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(CLOSE_DOWN_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            Else
                e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(CLOSE_OVER_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            End If
        Else
            e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(CLOSE_NORMAL_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
        End If
    End Sub
#End Region

#Region "Collapse"

    ''' <summary>
    ''' A click on the collapse button toggles only while ShowCollapse is on.
    ''' </summary>
    Private Sub _bcCollapse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcCollapse.Click
        If _BorderDetails.HeaderDetails.ShowCollapse Then
            ToggleBorderState()
        End If
    End Sub

    Private Sub _bcCollapse_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcCollapse.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _CollapseMouseDown = True : _bcCollapse.Refresh()
        Else
            _CollapseMouseDown = False
        End If
    End Sub

    Private Sub _bcCollapse_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcCollapse.MouseLeave
        _CollapseMouseOver = False
        _bcCollapse.Refresh()
    End Sub

    Private Sub _bcCollapse_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcCollapse.MouseMove
        If Not _CollapseMouseOver Then
            _CollapseMouseOver = True
            _bcCollapse.Refresh()
        End If
    End Sub

    Private Sub _bcCollapse_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcCollapse.MouseUp
        _CollapseMouseDown = False : _bcCollapse.Refresh()
    End Sub

    Private _CollapseMouseDown As Boolean = False
    Private _CollapseMouseOver As Boolean = False
    ''' <summary>
    ''' True from a collapse until the next reopen. It blocks a repeated forced close and keeps the
    ''' close button hidden.
    ''' </summary>
    Private _CollapseToggle As Boolean = False
    Private _CollapseRect As RectangleF
    Private _CollapseImageOffset As Integer = 0

    ''' <summary>
    ''' Picks the arrow group. The offset is 0, 3, 6 or 9 by dock and collapse state, and 0, 1 or 2
    ''' is added for normal, hover or pressed. Example: open and docked left gives 6, so hovering
    ''' draws image 7. Open with Dock None or Fill matches no case and keeps the previous offset,
    ''' which starts at 0.
    ''' </summary>
    Private Sub _bcCollapse_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _bcCollapse.Paint
        If _CollapseToggle Then
            Select Case Me.Dock
                Case DockStyle.Bottom
                    _CollapseImageOffset = 0
                Case DockStyle.Left
                    _CollapseImageOffset = 9
                Case DockStyle.Right
                    _CollapseImageOffset = 6
                Case DockStyle.Top
                    _CollapseImageOffset = 3
                Case Else
                    _CollapseImageOffset = 3
            End Select
        Else
            Select Case Me.Dock
                Case DockStyle.Left
                    _CollapseImageOffset = 6
                Case DockStyle.Right
                    _CollapseImageOffset = 9
                Case DockStyle.Top
                    _CollapseImageOffset = 0
                Case DockStyle.Bottom
                    _CollapseImageOffset = 3
            End Select
        End If

        If IsNothing(_CollapseRect) Then
            _CollapseRect = New RectangleF
            _CollapseRect.X = 0
            _CollapseRect.Y = 0
            _CollapseRect.Width = 16
            _CollapseRect.Height = _bcCollapse.Height - 1
        End If

        If _CollapseMouseOver Then
            If _CollapseMouseDown Then
                e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(2 + _CollapseImageOffset), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            Else
                e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(1 + _CollapseImageOffset), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            End If
        Else
            Try
                e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(0 + _CollapseImageOffset), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            Catch ex As Exception
                MsgBox("Num Images:" + _HeaderButtonIcons.Images.Count.ToString)
            End Try
        End If
    End Sub

#End Region

#Region "Activation"

    Private Sub _bcActivation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bcActivation.Click
    End Sub

    Private Sub _bcActivation_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcActivation.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _ActivationMouseDown = True : _bcActivation.Refresh()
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

    ''' <summary>
    ''' The menu opens on mouse up at the button's bottom-left corner, one pixel up.
    ''' ActivationClicked gets the mouse position converted into this control's coordinates by
    ''' adding the button's Left and Top.
    ''' </summary>
    Private Sub _bcActivation_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _bcActivation.MouseUp
        _ActivationMouseDown = False : _bcActivation.Refresh()
        If _BorderDetails.HeaderDetails.ShowActivationMenu Then
            _BorderDetails.HeaderDetails.ActivationMenu.Show(_bcActivation, New Point(0, _bcActivation.Height - 1))
            Dim CleanArgs As New MouseEventArgs(e.Button, e.Clicks, e.X + _bcActivation.Left, e.Y + _bcActivation.Top, e.Delta)
            RaiseEvent ActivationClicked(sender, CleanArgs)
        End If
    End Sub

    Private _ActivationMouseDown As Boolean = False
    Private _ActivationMouseOver As Boolean = False
    Private _ActivationRect As RectangleF
    Private Sub _bcActivation_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _bcActivation.Paint
        If IsNothing(_ActivationRect) Then
            _ActivationRect = New RectangleF
            _ActivationRect.X = 0
            _ActivationRect.Y = 0
            _ActivationRect.Width = _bcActivation.Width - 1
            _ActivationRect.Height = _bcActivation.Height - 1
        End If

        If _ActivationMouseOver Then
            If _ActivationMouseDown Then
                e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(Activation_DOWN_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            Else
                e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(Activation_OVER_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
            End If
        Else
            e.Graphics.DrawImage(_HeaderButtonIcons.Images.Item(Activation_NORMAL_IMG), 0, 0, BUTTON_WIDTH, BUTTON_HEIGHT)
        End If
    End Sub

#End Region

#Region "Resizing"

    Private _HeaderRefreshed As Boolean = False
    Private _Counter As Integer = 0

#Region "Custom Border Resizing"

    ''' <summary>
    ''' Starts a drag when the left button goes down on an edge zone the dock allows. The zones are
    ''' the band InnerBorderWidth wide on the left, right and bottom, and the top 4 pixels. Docked
    ''' top allows only the bottom edge, left only the right edge, bottom only the top edge, right
    ''' only the left edge, fill none, and undocked any. Which edges actually move comes from the
    ''' _CanResize flags set by the preceding MouseMove.
    ''' </summary>
    Private Sub BorderContainer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Select Case e.Button
            Case MouseButtons.Left
                If _AllowResize Then
                    Dim MouseX As Integer = e.X
                    Dim MouseY As Integer = e.Y
                    Dim OnLeft As Boolean = (MouseX >= 0 And MouseX <= _BorderDetails.InnerBorderWidth)
                    Dim OnRight As Boolean = (MouseX >= Me.Width - _BorderDetails.InnerBorderWidth And MouseX <= Me.Width)
                    Dim OnTop As Boolean = (MouseY >= 0 And MouseY <= 4)
                    Dim OnBottom As Boolean = (MouseY >= Me.Height - _BorderDetails.InnerBorderWidth And MouseY <= Me.Height)
                    Dim CanResize As Boolean = True

                    Select Case Me.Dock
                        Case DockStyle.Top
                            CanResize = OnBottom
                        Case DockStyle.Left
                            CanResize = OnRight
                        Case DockStyle.Bottom
                            CanResize = OnTop
                        Case DockStyle.Right
                            CanResize = OnLeft
                        Case DockStyle.Fill
                            CanResize = False
                        Case Else

                    End Select

                    If CanResize Then
                        If OnLeft Or OnRight Or OnTop Or OnBottom Then
                            ' DragResizingBegin fires only when a drag was not already running.
                            If Not _Dragging Then RaiseEvent DragResizingBegin()
                            _Dragging = True 'flag as dragging
                            ' The start point is kept in screen coordinates and the bounds in
                            ' parent coordinates; SetRubbers applies the screen delta to the
                            ' parent-space bounds.
                            _OriginalPoint = PointToScreen(New Point(e.X, e.Y))
                            _OriginalBound = Me.Bounds
                            SetRubbers(e)
                        End If
                    End If
                End If
            Case Else
                'Do Nothing
        End Select
    End Sub

    Private Sub BorderContainer_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Outside a drag, works out which edges the pointer is on and sets the cursor, the edge flags
    ''' and _MouseInHeader. During a drag it only moves the rubber bands. The early exits leave all
    ''' of these, _MouseInHeader included, at their last values.
    ''' </summary>
    Private Sub BorderContainer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Not _AllowResize Then
            'if resizing is not allowed, don't do anything
            Exit Sub
        ElseIf _HideState = ResizeType.Closed Then
            'no resizing is allowed when the BorderContainer is collapsed 
            Exit Sub
        ElseIf Me.Dock = DockStyle.Fill Then
            'no resizing allowed when the control is docked to fill
            Exit Sub
        End If

        Dim MouseX As Integer = e.X
        Dim MouseY As Integer = e.Y
        Dim ResizeKey As Integer
        Dim OnCursor As Windows.Forms.Cursor

        If Not _Dragging Then
            _CanResizeLeft = False
            _CanResizeTop = False
            _CanResizeRight = False
            _CanResizeBottom = False
            ResizeKey = 0

            Dim OnLeft As Boolean = (MouseX >= 0 And MouseX <= _BorderDetails.InnerBorderWidth)
            Dim OnRight As Boolean = (MouseX >= Me.Width - _BorderDetails.InnerBorderWidth And MouseX <= Me.Width)
            Dim OnTop As Boolean = (MouseY >= 0 And MouseY <= 4)
            Dim OnBottom As Boolean = (MouseY >= Me.Height - _BorderDetails.InnerBorderWidth And MouseY <= Me.Height)

            If (MouseY >= 0 And MouseY <= _BorderDetails.HeaderDetails.HeaderHeight) Then _MouseInHeader = True Else _MouseInHeader = False

            ' ResizeKey sums one bit per edge: left 1, top 2, right 4, bottom 8.
            Select Case Me.Dock
                Case DockStyle.Bottom
                    If OnTop Then ResizeKey = 2 : _CanResizeTop = True Else _CanResizeTop = False
                Case DockStyle.Left
                    If OnRight Then ResizeKey = 4 : _CanResizeRight = True Else _CanResizeRight = False
                Case DockStyle.Right
                    If OnLeft Then ResizeKey = 1 : _CanResizeLeft = True Else _CanResizeLeft = False
                Case DockStyle.Top
                    If OnBottom Then ResizeKey = 8 : _CanResizeBottom = True Else _CanResizeBottom = False
                Case Else
                    If OnTop Then ResizeKey += 2 : _CanResizeTop = True Else _CanResizeTop = False
                    If OnRight Then ResizeKey += 4 : _CanResizeRight = True Else _CanResizeRight = False
                    If OnLeft Then ResizeKey += 1 : _CanResizeLeft = True Else _CanResizeLeft = False
                    If OnBottom Then ResizeKey += 8 : _CanResizeBottom = True Else _CanResizeBottom = False
            End Select

            ' Single edges give horizontal or vertical arrows. 3 (left+top) and 12 (right+bottom)
            ' give the NW-SE diagonal, and 6 (top+right) and 9 (left+bottom) give the NE-SW one.
            ' Any other sum, such as 5 when a narrow control puts the pointer on left and right at
            ' once, clears every flag.
            Select Case ResizeKey
                Case 0
                    OnCursor = Windows.Forms.Cursors.Default
                Case 1, 4
                    OnCursor = Windows.Forms.Cursors.SizeWE
                Case 3, 12
                    OnCursor = Windows.Forms.Cursors.SizeNWSE
                Case 2, 8
                    OnCursor = Windows.Forms.Cursors.SizeNS
                Case 6, 9
                    OnCursor = Windows.Forms.Cursors.SizeNESW
                Case Else ' Error Trap
                    OnCursor = Windows.Forms.Cursors.Default
                    _CanResizeLeft = False
                    _CanResizeTop = False
                    _CanResizeRight = False
                    _CanResizeBottom = False
            End Select

            If Me.Cursor <> OnCursor Then Me.Cursor = OnCursor

            If Not e.Button = Windows.Forms.MouseButtons.None Then
                RaiseEvent DragResizingBegin()
            End If

        Else 'dragging
            If (_CanResizeLeft Or _CanResizeTop Or _CanResizeRight Or _CanResizeBottom) Then SetRubbers(e)
        End If
    End Sub

    ''' <summary>
    ''' Turns the screen-space mouse movement since MouseDown into a candidate frame in parent
    ''' coordinates and places the four bands on its edges. Width never drops below the header
    ''' height, and height never below the header height plus InnerBorderWidth. For left and top
    ''' drags, the clamp moves the origin so the opposite edge stays fixed. Example with header 20:
    ''' Left 100, Width 200, mouse moved 250 right gives X = 350 and width -50, so X becomes 280 and
    ''' width 20, keeping the right edge at 300.
    ''' </summary>
    Private Sub SetRubbers(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim P As Point = Me.PointToScreen(New Point(e.X, e.Y))
        Dim RubberLeftRec, RubberTopRec, RubberRightRec, RubberBottomRec As Rectangle
        Dim RubberHeight As Integer = Me.Height
        Dim RubberWidth As Integer = Me.Width
        Dim X As Integer = Me.Left
        Dim Y As Integer = Me.Top

        If _CanResizeLeft Then
            X = _OriginalBound.Left + (P.X - _OriginalPoint.X)
            RubberWidth = _OriginalBound.Width + (_OriginalBound.Left - X)
            If RubberWidth < _BorderDetails.HeaderDetails.HeaderHeight Then
                X -= (_BorderDetails.HeaderDetails.HeaderHeight - RubberWidth)
                RubberWidth = _BorderDetails.HeaderDetails.HeaderHeight
            End If
        End If
        If _CanResizeRight Then
            RubberWidth = _OriginalBound.Width + (P.X - _OriginalPoint.X)
            If RubberWidth < _BorderDetails.HeaderDetails.HeaderHeight Then
                RubberWidth = _BorderDetails.HeaderDetails.HeaderHeight
            End If
        End If
        If _CanResizeBottom Then
            RubberHeight = _OriginalBound.Height + (P.Y - _OriginalPoint.Y)
            If RubberHeight < _BorderDetails.HeaderDetails.HeaderHeight + _BorderDetails.InnerBorderWidth Then
                RubberHeight = _BorderDetails.HeaderDetails.HeaderHeight + _BorderDetails.InnerBorderWidth
            End If
        End If
        If _CanResizeTop Then
            Y = _OriginalBound.Top + (P.Y - _OriginalPoint.Y)
            RubberHeight = _OriginalBound.Height + (_OriginalBound.Top - Y)
            If RubberHeight < _BorderDetails.HeaderDetails.HeaderHeight + _BorderDetails.InnerBorderWidth Then
                Y -= ((_BorderDetails.HeaderDetails.HeaderHeight + _BorderDetails.InnerBorderWidth) - RubberHeight)
                RubberHeight = (_BorderDetails.HeaderDetails.HeaderHeight + _BorderDetails.InnerBorderWidth)
            End If
        End If

        ' The origin may not go left of or above the parent's origin; the size is not adjusted
        ' when this clamp applies.
        If X < 0 Then X = 0
        If Y < 0 Then Y = 0

        RubberLeftRec = New Rectangle(X, Y, _RubberSize, RubberHeight)
        _RubberLeft.Bounds = RubberLeftRec
        RubberTopRec = New Rectangle(X, Y, RubberWidth, _RubberSize)
        _RubberTop.Bounds = RubberTopRec
        RubberBottomRec = New Rectangle(X, Y + (RubberHeight - _RubberSize), RubberWidth, _RubberSize)
        _RubberBottom.Bounds = RubberBottomRec
        RubberRightRec = New Rectangle(X + (RubberWidth - _RubberSize), Y, _RubberSize, RubberHeight)
        _RubberRight.Bounds = RubberRightRec

        ' The first update of a drag shows the bands and raises them above their siblings.
        If Not _RubberLeft.Visible Then
            _RubberLeft.Visible = True
            _RubberTop.Visible = True
            _RubberBottom.Visible = True
            _RubberRight.Visible = True
            _RubberTop.BringToFront()
            _RubberLeft.BringToFront()
            _RubberRight.BringToFront()
            _RubberBottom.BringToFront()
        End If

        ' The reported bounds are read back from the bands, the same way MouseUp applies them.
        Dim NewBounds As System.Drawing.Rectangle = Me.Bounds
        NewBounds.X = _RubberLeft.Left
        NewBounds.Y = _RubberTop.Top
        NewBounds.Width = _RubberTop.Width
        NewBounds.Height = _RubberLeft.Height

        RaiseEvent DragResizing(NewBounds)
    End Sub

    ''' <summary>
    ''' Ends a drag: hides the bands, applies the frame they describe as the new bounds, and reports
    ''' the change. Example: bounds (100, 50, 200, 150) becoming (80, 50, 220, 150) gives TopChange
    ''' 0, LeftChange -20, HeightChange 0 and WidthChange 20.
    ''' </summary>
    Private Sub BorderContainer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If _Dragging Then
            _Dragging = False

            If Not IsNothing(_RubberLeft) Then _RubberLeft.Visible = False
            If Not IsNothing(_RubberTop) Then _RubberTop.Visible = False
            If Not IsNothing(_RubberBottom) Then _RubberBottom.Visible = False
            If Not IsNothing(_RubberRight) Then _RubberRight.Visible = False

            Dim OBounds As Rectangle = Me.Bounds
            Dim NewBounds As Rectangle = Me.Bounds
            NewBounds.X = _RubberLeft.Left
            NewBounds.Y = _RubberTop.Top
            NewBounds.Width = _RubberTop.Width
            NewBounds.Height = _RubberLeft.Height

            Me.Bounds = NewBounds

            RaiseEvent DragResizeComplete((NewBounds.Y - OBounds.Y), (NewBounds.X - OBounds.X), (NewBounds.Height - OBounds.Height), (NewBounds.Width - OBounds.Width))

            NewBounds = Nothing
            OBounds = Nothing
        End If
    End Sub
#End Region

#Region "Rubber Bands"

#Region "Painting Rubber Bands"

    ''' <summary>
    ''' The four bands live in the parent, are created in OnCreateControl, and are each _RubberSize
    ''' pixels thick.
    ''' </summary>
    Private _RubberTop, _RubberLeft, _RubberRight, _RubberBottom As Panel
    Private Const _RubberSize As Integer = 4
    Private _RubberBrush As TextureBrush

    ''' <summary>
    ''' Each band fills its own area with the tiled hatch brush.
    ''' </summary>
    Private Sub RubberTopPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As RectangleF = Nothing

        br.X = 0
        br.Y = 0
        br.Height = _RubberSize
        br.Width = _RubberTop.Width
        e.Graphics.FillRectangle(_RubberBrush, br)
        br = Nothing
    End Sub

    Private Sub RubberLeftPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As RectangleF = Nothing

        ' The left band first replaces its clip with a region the size of the primary screen, then
        ' fills its full height.
        Dim rg As New Region(New Rectangle(0, 0, Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height))
        e.Graphics.Clip = rg
        rg.Dispose() : rg = Nothing
        br.X = 0
        br.Y = 0
        br.Height = _RubberLeft.Height
        br.Width = _RubberSize
        e.Graphics.FillRectangle(_RubberBrush, br)
        br = Nothing
    End Sub

    Private Sub RubberRightPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As RectangleF = Nothing

        br.X = 0
        br.Y = 0
        br.Height = _RubberRight.Height
        br.Width = _RubberSize
        e.Graphics.FillRectangle(_RubberBrush, br)
        br = Nothing
    End Sub

    Private Sub RubberBottomPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As RectangleF = Nothing

        br.X = 0
        br.Y = 0
        br.Height = _RubberSize
        br.Width = _RubberBottom.Width
        e.Graphics.FillRectangle(_RubberBrush, br)
        br = Nothing
    End Sub

#End Region

#Region "Resizing"

    ''' <summary>
    ''' Drag state: _Dragging runs from a qualifying MouseDown to MouseUp. It is kept with the start
    ''' point in screen coordinates, the start bounds in parent coordinates, and the flags for which
    ''' edges follow the mouse.
    ''' </summary>
    Private _Dragging As Boolean = False
    Private _OriginalPoint As Point
    Private _OriginalBound As Rectangle
    Private _CanResizeLeft As Boolean = False
    Private _CanResizeTop As Boolean = False
    Private _CanResizeRight As Boolean = False
    Private _CanResizeBottom As Boolean = False

#End Region


#End Region

#End Region

End Class
