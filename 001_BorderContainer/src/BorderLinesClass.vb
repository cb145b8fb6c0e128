' Keeps the on/off flags for a control's four outline sides, its inner border and its four inner
' panels, shown in the property grid as one expandable group through BorderLinesConverter. Each
' set of four sides has a derived "all" flag. The side setters recompute that flag, and the "all"
' setter can force every side on but never off. Every setter raises BorderLinesChanged, even when
' the value did not change, so a listener can redraw. InnerBorder stands apart and feeds neither
' "all" flag.
Imports System.ComponentModel

<TypeConverter(GetType(BorderLinesConverter))> _
Public Class BorderLinesClass
    ''' <summary>
    ''' Cached AND of the four outline side flags, kept in step by SetShowAll and the
    ''' ShowAllOutlines setter, so it reads True only while all four sides are True.
    ''' </summary>
    Private _blShowAllOutlines As Boolean = True
    Private _blShowTopOutLine As Boolean = True
    Private _blShowRightOutLine As Boolean = True
    Private _blShowBottomOutLine As Boolean = True
    Private _blShowLeftOutLine As Boolean = True
    Private _bdShowInnerBorder As Boolean = True

    '-------New Stuff----
    Private _blInnerPanelShowAll As Boolean = True
    ''' <summary>
    ''' These four panel flags feed _blInnerPanelShowAll the same way the outline sides feed
    ''' _blShowAllOutlines.
    ''' </summary>
    Private _blInnerPanelShowTop As Boolean = True
    Private _blInnerPanelShowRight As Boolean = True
    Private _blInnerPanelShowBottom As Boolean = True
    Private _blInnerPanelShowLeft As Boolean = True
    '--------------------

    Public Event BorderLinesChanged()

    ''' <summary>
    ''' NotifyParentProperty and RefreshProperties.All make the grid re-read the parent and sibling
    ''' rows after a change, so the side rows show the values this setter forces.
    ''' </summary>
    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
  , Description("By setting this value to 'True' you will set ALL 'Show' Borders to 'True'") _
  , NotifyParentProperty(True) _
  , RefreshProperties(RefreshProperties.All)> _
    Public Property ShowAllOutlines() As Boolean
        Get
            Return _blShowAllOutlines
        End Get
        Set(ByVal Value As Boolean)
            ' True turns all four sides on. False cannot turn sides off: it only recomputes the
            ' flag from the sides, so with all four sides True the flag stays True, and sides
            ' True, True, False, True give False whatever is passed.
            If Value = True Then
                _blShowAllOutlines = True
                _blShowTopOutLine = True
                _blShowRightOutLine = True
                _blShowBottomOutLine = True
                _blShowLeftOutLine = True
            Else
                _blShowAllOutlines = _blShowTopOutLine And _blShowRightOutLine _
                    And _blShowBottomOutLine And _blShowLeftOutLine
            End If

            ' Raised on every assignment, including one that changed nothing.
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
  , Description("Draws the border at the top of the control if true.") _
  , NotifyParentProperty(True) _
  , RefreshProperties(RefreshProperties.All)> _
    Public Property ShowTopOutLine() As Boolean
        Get
            Return _blShowTopOutLine
        End Get
        Set(ByVal Value As Boolean)
            ' The new side value must be stored before SetShowAll runs, because the aggregate is
            ' computed from the fields. For example, turning Top off with the others on makes
            ' ShowAllOutlines False, and turning it back on makes it True again.
            _blShowTopOutLine = Value

            SetShowAll()
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("Draws the border at the right of the control if true.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property ShowRightOutLine() As Boolean
        Get
            Return _blShowRightOutLine
        End Get
        Set(ByVal Value As Boolean)
            ' As with the top side, the value is stored first so that SetShowAll sees it.
            _blShowRightOutLine = Value
            Call SetShowAll()
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("Draws the border at the bottom of the control if true.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property ShowBottomOutLine() As Boolean
        Get
            Return _blShowBottomOutLine
        End Get
        Set(ByVal Value As Boolean)
            _blShowBottomOutLine = Value

            SetShowAll()
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("Draws the border at the left of the control if true.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property ShowLeftOutLine() As Boolean
        Get
            Return _blShowLeftOutLine
        End Get
        Set(ByVal Value As Boolean)
            _blShowLeftOutLine = Value
            SetShowAll()
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("Draws the inner border of the control if true.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property InnerBorder() As Boolean
        Get
            Return _bdShowInnerBorder
        End Get
        Set(ByVal Value As Boolean)
            ' InnerBorder belongs to neither aggregate, so changing it only raises the event.
            _bdShowInnerBorder = Value
            RaiseEvent BorderLinesChanged()
        End Set
    End Property


    '--------------------------------------------New Stuff---------------------------------------------
    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("Setting this to true will show all of the Inner Width panels.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property InnerPanelShowAll() As Boolean
        Get
            Return _blInnerPanelShowAll
        End Get
        Set(ByVal Value As Boolean)
            ' Works like ShowAllOutlines but for the inner panels: True turns all four panels on,
            ' while False only recomputes the flag from the four panel flags.
            If Value = True Then
                _blInnerPanelShowAll = True
                _blInnerPanelShowTop = True
                _blInnerPanelShowLeft = True
                _blInnerPanelShowRight = True
                _blInnerPanelShowBottom = True
            Else
                _blInnerPanelShowAll = _blInnerPanelShowTop _
                    And _blInnerPanelShowLeft And _blInnerPanelShowRight _
                    And _blInnerPanelShowBottom

            End If

            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("Show the Top Inner panel - ONLY if BorderDetails.ShowHeader is false.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property InnerPanelShowTop() As Boolean
        Get
            Return _blInnerPanelShowTop
        End Get
        Set(ByVal Value As Boolean)
            ' Storing before SetShowAllInnerPanels lets the aggregate reflect this change. For
            ' example, hiding the top panel with the others shown makes InnerPanelShowAll False.
            _blInnerPanelShowTop = Value
            SetShowAllInnerPanels()
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("If True,  displays the right-inner panel.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property InnerPanelShowRight() As Boolean
        Get
            Return _blInnerPanelShowRight
        End Get
        Set(ByVal Value As Boolean)
            _blInnerPanelShowRight = Value
            SetShowAllInnerPanels()
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("If True,  displays the bottom-inner panel.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property InnerPanelShowBottom() As Boolean
        Get
            Return _blInnerPanelShowBottom
        End Get
        Set(ByVal Value As Boolean)
            _blInnerPanelShowBottom = Value
            SetShowAllInnerPanels()
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True") _
    , Description("If True,  displays the left-inner panel.") _
    , NotifyParentProperty(True) _
    , RefreshProperties(RefreshProperties.All)> _
    Public Property InnerPanelShowLeft() As Boolean
        Get
            Return _blInnerPanelShowLeft
        End Get
        Set(ByVal Value As Boolean)
            _blInnerPanelShowLeft = Value
            SetShowAllInnerPanels()
            RaiseEvent BorderLinesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Called by each inner panel setter after it stores its value. The aggregate becomes the AND
    ''' of the four panel flags, so one hidden panel makes it False.
    ''' </summary>
    Private Sub SetShowAllInnerPanels()
        If _blInnerPanelShowTop And _blInnerPanelShowRight _
                And _blInnerPanelShowBottom And _blInnerPanelShowLeft _
            Then
            _blInnerPanelShowAll = True
        Else
            _blInnerPanelShowAll = False
        End If

    End Sub

    ''' <summary>
    ''' Called by each outline side setter after it stores its value. The aggregate becomes the AND
    ''' of the four side flags.
    ''' </summary>
    Private Sub SetShowAll()
        If _blShowTopOutLine And _blShowRightOutLine _
            And _blShowBottomOutLine And _blShowLeftOutLine _
            Then
            _blShowAllOutlines = True
        Else
            _blShowAllOutlines = False
        End If

    End Sub

End Class
