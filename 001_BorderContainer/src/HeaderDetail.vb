#Region "Imports"
Imports System.ComponentModel
Imports System.Drawing.Design
#End Region

''' <summary>
''' Controls the details of the Header
''' </summary>
<TypeConverter(GetType(HeaderDetailConverter))> _
Public Class HeaderDetailClass
#Region "Declarations"
    ''' <summary>
    ''' Shared by the field initializer, the DefaultValue attribute and the empty-string fallback in
    ''' ForegroundColor, so all three stay in step.
    ''' </summary>
    Private Const DEFAULT_FOREGROUND_COLOR As String = "21,66,139"
    ''' <summary>
    ''' Raised by most setters only when the stored value actually changes. Text raises it on every
    ''' assignment, and ActivationMenu never raises it.
    ''' </summary>
    Public Event HeaderDetailsChanged()

    Private _hdText As String
    Private _hdAlignment As HeaderAlignmentType

    Private _hd_BGColorBegin As String = "227, 239, 255"
    Private _hd_BGColorCenter As String = "201, 224, 255"
    Private _hd_BGColorEnd As String = "175, 210, 255"
    Private _hd_GradientMode As GradientModeType = GradientModeType.Vertical
    Private _hd_GradientPercent As Single

    Private _hd_ForegroundColor As String = DEFAULT_FOREGROUND_COLOR

    ''' <summary>
    ''' RoundSize accepts values only in the range 0 to this height, so this also bounds the corner
    ''' arc.
    ''' </summary>
    Private _hdHeight As Integer = 24

    ''' <summary>
    ''' Each instance starts with its own empty menu. The ActivationMenu setter replaces it without
    ''' notifying the control.
    ''' </summary>
    Private _hdActivationMenu As New ContextMenuStrip

    Private _hdAntiAliasText As Boolean = False
    Private _hdShowActivationMenu As Boolean = False
    Private _hdShowCollapsePanel As Boolean = False
    Private _hdShowCollapse As Boolean = False
    Private _hdShowClose As Boolean = False
    Private _hdButtonOffset As Integer = 0
    Private _hdButtonGap As Integer = 2

    Private _hdRoundedCorners As Boolean = False
    ''' <summary>
    ''' Zero means no arc size has been chosen yet. RoundedCorners fills in 6 the first time the
    ''' flag changes while this is still zero.
    ''' </summary>
    Private _hdRoundSize As Integer = 0

#End Region

    ''' <summary>
    ''' Used in the Gradient Mode selection screen
    ''' Gives you a Left, Top, Bottom Color
    ''' </summary>
    Public Enum GradientModeType
        ''' <summary>
        ''' Horizontal to BackwardDiagonal use the same numbers 0 to 3 as LinearGradientMode. None
        ''' (-1) has no counterpart there.
        ''' </summary>
        None = -1
        Horizontal = 0
        Vertical = 1
        ForwardDiagonal = 2
        BackwardDiagonal = 3
    End Enum

    ''' <summary>
    ''' Used to set alignment of text
    ''' </summary>
    Public Enum HeaderAlignmentType
        Left = 0
        Center = 1
        Right = 2
    End Enum

#Region "User Customizable"
    ''' <summary>
    ''' If True, the control will display the ActivationMenu when the user clicks the Activation Button
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("If True, the control will display the ActivationMenu when the user clicks the Activation Button"), DefaultValue(GetType(Boolean), "False"), NotifyParentProperty(True)> _
    Public Property ShowActivationMenu() As Boolean
        Get
            Return _hdShowActivationMenu
        End Get
        Set(ByVal value As Boolean)
            ' Assigning the current value is a no-op, so re-setting a property does not trigger a
            ' repaint notification.
            If Not value.Equals(_hdShowActivationMenu) Then
                _hdShowActivationMenu = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' If True, the control will display the Collapse Panel when the user collapsed the Border Control
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("If True, the control will display the Collapse Panel when the user collapsed the Border Control"), DefaultValue(GetType(Boolean), "False"), NotifyParentProperty(True)> _
    Public Property ShowCollapsePanel() As Boolean
        Get
            Return _hdShowCollapsePanel
        End Get
        Set(ByVal value As Boolean)
            If Not value.Equals(_hdShowCollapsePanel) Then
                _hdShowCollapsePanel = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' You cannot show the Hider if the control is Dock.Filled
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("You cannot show the Hider if the control is Dock.Filled"), DefaultValue(GetType(Boolean), "False"), NotifyParentProperty(True)> _
    Public Property ShowCollapse() As Boolean
        Get
            Return _hdShowCollapse
        End Get
        Set(ByVal value As Boolean)
            If Not value.Equals(_hdShowCollapse) Then
                _hdShowCollapse = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' If true, the Close button will be displayed on the far right side of the Header.
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("If true, the Close button will be displayed on the far right side of the Header."), DefaultValue(GetType(Boolean), "False"), NotifyParentProperty(True)> _
    Public Property ShowClose() As Boolean
        Get
            Return _hdShowClose
        End Get
        Set(ByVal value As Boolean)
            If Not value.Equals(_hdShowClose) Then
                _hdShowClose = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Allows you to space the buttons ButtonOffset pixels from the Right Edge of the Header.
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("Allows you to space the buttons ButtonOffset pixels from the Right Edge of the Header."), DefaultValue(GetType(Integer), "0"), NotifyParentProperty(True)> _
    Public Property ButtonOffset() As Integer
        Get
            Return _hdButtonOffset
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(_hdButtonOffset) Then
                _hdButtonOffset = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Allows you to set the gap between buttons.  A range of 1-4 is currently allowed.
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("Allows you to set the gap between buttons.  A range of 1-4 is currently allowed."), DefaultValue(GetType(Integer), "2"), NotifyParentProperty(True)> _
    Public Property ButtonGap() As Integer
        Get
            Return _hdButtonGap
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(_hdButtonGap) Then
                _hdButtonGap = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' If True, the Header will have rounded corners. You might want to increase ButtonOffset if your Roundsize is too large.
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("If True, the Header will have rounded corners. You might want to increase ButtonOffset if your Roundsize is too large."), DefaultValue(GetType(Boolean), "False"), NotifyParentProperty(True)> _
    Public Property RoundedCorners() As Boolean
        Get
            Return _hdRoundedCorners
        End Get
        Set(ByVal value As Boolean)
            If Not value.Equals(_hdRoundedCorners) Then
                _hdRoundedCorners = value
                ' This runs on any change of the flag, including switching it off. After the first
                ' toggle, a zero size becomes 6.
                If _hdRoundSize = 0 Then
                    'This is the default for now.  It's actually too
                    'round, but it looks good.
                    _hdRoundSize = 6
                End If
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' If RoundedCorners is true, this is the size of the arc in the corner.
    ''' Range is 0 to BorderDetails.HeaderDetails.Height
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("If RoundedCorners is true, this is the size of the arc in the corner.  Range is 0 to BorderDetails.HeaderDetails.Height"), DefaultValue(GetType(Integer), "0"), NotifyParentProperty(True)> _
    Public Property RoundSize() As Integer
        Get
            Return _hdRoundSize
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(_hdRoundSize) Then
                ' The upper bound is the current HeaderHeight. For example, with height 24, values
                ' 0 to 24 are accepted and 30 is rejected. Set HeaderHeight first when raising
                ' both.
                Select Case value
                    Case 0 To _hdHeight
                        Select Case value
                            ' A size of zero turns rounded corners off, and any accepted positive
                            ' size turns them on. RoundSize therefore overrides an earlier
                            ' RoundedCorners assignment.
                            Case 0
                                _hdRoundedCorners = False
                                _hdRoundSize = value
                            Case Else
                                _hdRoundSize = value
                                If value > 0 Then
                                    _hdRoundedCorners = True
                                End If
                        End Select
                    ' Out-of-range values leave both the size and the flag unchanged and show a
                    ' modal message box. The change event below is still raised.
                    Case Else
                        MsgBox("You cannot have a negative Arc value." & vbLf & vbCr & _
                               "Valid range is 0 to BorderDetails.HeaderDetails.Height", MsgBoxStyle.Exclamation, "Invalid Arc Size")
                End Select
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Context Menu Strip that can be displayed when the user clicks the Activation Button
    ''' </summary>
    <Description("Context Menu Strip that can be displayed when the user clicks the Activation Button"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ActivationMenu() As ContextMenuStrip
        Get
            Return _hdActivationMenu
        End Get
        Set(ByVal value As ContextMenuStrip)
            ' Stored as given, with no change event. The control sees the new menu only when it
            ' next reads this property.
            _hdActivationMenu = value
        End Set
    End Property


    ''' <summary>
    ''' If True, the Header Text will be anti-aliased
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("If True, the Header Text will be anti-aliased"), DefaultValue(GetType(Boolean), "False"), NotifyParentProperty(True)> _
    Public Property AntiAliasText() As Boolean
        Get
            Return _hdAntiAliasText
        End Get
        Set(ByVal value As Boolean)
            If Not value.Equals(_hdAntiAliasText) Then
                _hdAntiAliasText = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The text displayed in the Header
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("The text displayed in the Header"), NotifyParentProperty(True)> _
    Public Property Text() As String
        Get
            Return _hdText
        End Get
        Set(ByVal value As String)
            ' There is no equality check here, so every assignment, including the same text,
            ' notifies the control.
            _hdText = value
            RaiseEvent HeaderDetailsChanged()
        End Set
    End Property

    ''' <summary>
    ''' The horizontal alignment of the text displayed in the Header
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("The horizontal alignment of the text displayed in the Header"), DefaultValue(GetType(HeaderAlignmentType), "Left"), NotifyParentProperty(True)> _
    Public Property TextAlignment() As HeaderAlignmentType
        Get
            Return _hdAlignment
        End Get
        Set(ByVal value As HeaderAlignmentType)
            If Not value.Equals(_hdAlignment) Then
                _hdAlignment = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Background color of the Header
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("Background color of the Header"), Editor(GetType(ColorEditor), GetType(UITypeEditor)), DefaultValue(GetType(String), "227, 239, 255"), NotifyParentProperty(True)> _
    Public Property bgColorBegin() As String
        Get
            Return _hd_BGColorBegin
        End Get
        Set(ByVal value As String)
            ' Comparison is against the stored string, so the same colour written with different
            ' spacing counts as a change.
            If value <> _hd_BGColorBegin Then
                ' An empty string restores the default colour instead of being stored.
                If value <> "" Then _hd_BGColorBegin = value Else _hd_BGColorBegin = "227, 239, 255"
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Background color of the Header
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("Background color of the Header"), Editor(GetType(ColorEditor), GetType(UITypeEditor)), DefaultValue(GetType(String), "201, 224, 255"), NotifyParentProperty(True)> _
    Public Property bgColorCenter() As String
        Get
            Return _hd_BGColorCenter
        End Get
        Set(ByVal value As String)
            If value <> _hd_BGColorCenter Then
                If value <> "" Then _hd_BGColorCenter = value Else _hd_BGColorCenter = "201, 224, 255"
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Background color of the Header
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("Background color of the Header"), Editor(GetType(ColorEditor), GetType(UITypeEditor)), DefaultValue(GetType(String), "175, 210, 255"), NotifyParentProperty(True)> _
    Public Property bgColorEnd() As String
        Get
            Return _hd_BGColorEnd
        End Get
        Set(ByVal value As String)
            If value <> _hd_BGColorEnd Then
                If value <> "" Then _hd_BGColorEnd = value Else _hd_BGColorEnd = "175, 210, 255"
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gradient mode used to fill in the Header
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("Gradient mode used to fill in the Header"), DefaultValue(GetType(GradientModeType), "Vertical"), NotifyParentProperty(True)> _
    Public Property bgGradientMode() As GradientModeType
        Get
            Return _hd_GradientMode
        End Get
        Set(ByVal value As GradientModeType)
            If Not value.Equals(_hd_GradientMode) Then
                _hd_GradientMode = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Percentage at which the Center color is at max.
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("Percentage at which the Center color is at max."), NotifyParentProperty(True)> _
    Public Property bgGradientPercentage() As Single
        Get
            Return _hd_GradientPercent
        End Get
        Set(ByVal value As Single)
            If Not value.Equals(_hd_GradientPercent) Then
                ' Clamped to 0 to 100. For example, -5 is stored as 0 and 150 as 100. The equality
                ' check above uses the unclamped value.
                If value < 0 Then
                    _hd_GradientPercent = 0
                Else
                    If value > 100 Then
                        _hd_GradientPercent = 100
                    Else
                        _hd_GradientPercent = value
                    End If
                End If
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The foreground color of the Header - this will change the color of the Text
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("The foreground color of the Header - this will change the color of the Text"), Editor(GetType(ColorEditor), GetType(UITypeEditor)), DefaultValue(GetType(String), DEFAULT_FOREGROUND_COLOR), NotifyParentProperty(True)> _
    Public Property ForegroundColor() As String
        Get
            Return _hd_ForegroundColor
        End Get
        Set(ByVal value As String)
            If value <> _hd_ForegroundColor Then
                If value <> "" Then _hd_ForegroundColor = value Else _hd_ForegroundColor = DEFAULT_FOREGROUND_COLOR
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Height (in pixels) of the Header
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), Description("Height (in pixels) of the Header"), DefaultValue(GetType(Integer), "24"), NotifyParentProperty(True)> _
    Public Property HeaderHeight() As Integer
        Get
            Return _hdHeight
        End Get
        Set(ByVal value As Integer)
            ' No range check is applied here. Lowering the height does not shrink an existing
            ' RoundSize, because the 0-to-height rule is checked only when RoundSize is set.
            If Not value.Equals(_hdHeight) Then
                _hdHeight = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property
#End Region

End Class

#Region "TypeConverter"
''' <summary>
''' Class needed to implement Expandable Property Grids
''' </summary>
Friend Class HeaderDetailConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' Holds the last instance passed to ConvertTo. ConvertFrom first sets it to the value it is
    ''' given, so the copy is always made from that value.
    ''' </summary>
    Private _myHeader As HeaderDetailClass

    Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        If destinationType Is GetType(HeaderDetailClass) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        ' Only HeaderDetailClass values are handled here. Everything else, strings included, is
        ' passed to the base converter.
        If TypeOf value Is HeaderDetailClass Then
            _myHeader = CType(value, HeaderDetailClass)
            ' Any failure while copying is reported as an ArgumentException.
            Try
                ' The copy goes through the public setters, so their clamping, empty-string
                ' defaults and RoundSize range check all apply. The new object's events have no
                ' handlers yet.
                Dim newHeaderDetail As New HeaderDetailClass
                newHeaderDetail.Text = _myHeader.Text
                newHeaderDetail.TextAlignment = _myHeader.TextAlignment
                newHeaderDetail.bgColorBegin = _myHeader.bgColorBegin
                newHeaderDetail.bgColorCenter = _myHeader.bgColorCenter
                newHeaderDetail.bgColorEnd = _myHeader.bgColorEnd
                newHeaderDetail.ForegroundColor = _myHeader.ForegroundColor
                newHeaderDetail.bgGradientMode = _myHeader.bgGradientMode
                newHeaderDetail.bgGradientPercentage = _myHeader.bgGradientPercentage
                newHeaderDetail.ActivationMenu = _myHeader.ActivationMenu
                ' Copied before RoundSize so the range check in RoundSize uses the copied height
                ' rather than the default of 24.
                newHeaderDetail.HeaderHeight = _myHeader.HeaderHeight
                newHeaderDetail.AntiAliasText = _myHeader.AntiAliasText
                newHeaderDetail.ShowActivationMenu = _myHeader.ShowActivationMenu
                newHeaderDetail.ShowClose = _myHeader.ShowClose
                newHeaderDetail.ShowCollapsePanel = _myHeader.ShowCollapsePanel
                newHeaderDetail.ShowCollapse = _myHeader.ShowCollapse
                newHeaderDetail.ButtonGap = _myHeader.ButtonGap
                newHeaderDetail.ButtonOffset = _myHeader.ButtonOffset
                ' RoundSize goes first, since any positive size turns the flag on. RoundedCorners
                ' then sets the flag as the source has it and keeps a copied positive size.
                newHeaderDetail.RoundSize = _myHeader.RoundSize
                newHeaderDetail.RoundedCorners = _myHeader.RoundedCorners
                Return newHeaderDetail
            Catch ex As Exception
                Throw New ArgumentException("CANNOT convert '" & value.ToString & "' to type HeaderDetailClass")
            End Try
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        ' Remembers the instance and returns "(...)", the collapsed-row text; the settings show as
        ' expandable child rows.
        If destinationType Is GetType(String) AndAlso TypeOf value Is HeaderDetailClass Then
            _myHeader = CType(value, HeaderDetailClass)
            Return "(...)"
        End If
        If destinationType Is GetType(HeaderDetailClass) AndAlso TypeOf value Is HeaderDetailClass Then Return value
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    ''' <summary>
    ''' Always True, so the property grid never rejects a value at this level.
    ''' </summary>
    Public Overloads Overrides Function IsValid(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object) As Boolean
        Return True
    End Function

End Class
#End Region
