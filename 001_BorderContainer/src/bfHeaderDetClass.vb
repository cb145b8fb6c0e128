' Holds the header settings of the container for the design-time property grid: text and
' alignment, three background colors, gradient mode and percentage, foreground color, height,
' anti-aliasing, a context menu, and flags, offset and gap for the header buttons. Setters
' normalize their input and raise HeaderDetailsChanged so a listener can redraw; some raise it
' only on a real change and others on every assignment. bfHeaderDetConverter makes the object
' expandable in the grid and shows it as "(...)". It builds a copy by reading each property from a
' source header into a new instance through the public setters.
Imports System.ComponentModel
Imports System.ComponentModel.Design
'Notes:  had to rename this class from HeaderDetailClass because it was colliding with the property
'brokered by the Designer when using this within the Sample app.
<TypeConverter(GetType(bfHeaderDetConverter))> _
Public Class bfHeaderDetClass
    Inherits System.Object

    'Note: in the design-time environment, compiles using typeconverter to display these!
    Public Enum HeaderAlignmentType
        Left
        Center
        Right
    End Enum

    Public Enum GradientModeType
        ''' <summary>
        ''' A distinct nested type from BorderDetailClass.GradientModeType, even though both number
        ''' their members -1 and 0 to 3 the same way.
        ''' </summary>
        None = -1
        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
    End Enum

    'private members
    Private Const DEFAULT_FOREGROUND_COLOR As String = "21,66,139"

    ''' <summary>
    ''' _hdText starts as Nothing and _hdAlignment as Left, the first enum member, which matches the
    ''' DefaultValue on TextAlignment.
    ''' </summary>
    Private _hdText As String
    Private _hdAlignment As HeaderAlignmentType
    Private _hd_BGColorBegin As String = "227, 239, 255"
    Private _hd_BGColorCenter As String = "201,224,255"
    Private _hd_BGColorEnd As String = "175,210,255"
    Private _hd_GradientMode As GradientModeType = GradientModeType.Vertical
    ''' <summary>
    ''' With no initializer the percentage starts at 0, and the property carries no DefaultValue
    ''' attribute.
    ''' </summary>
    Private _hd_GradientPercent As Single
    Private _hd_ForegroundColor As String = DEFAULT_FOREGROUND_COLOR
    Private _hdHeight As Integer = 24
    ''' <summary>
    ''' Each header creates its own empty ContextMenuStrip, which the setter may replace; replacing
    ''' it raises no HeaderDetailsChanged.
    ''' </summary>
    Private _hdActivationMenu As New ContextMenuStrip
    Private _hdAntiAliasText As Boolean = False
    Private _hdShowActivationMenu As Boolean = False
    Private _hdShowClose As Boolean = False
    Private _hdShowMin As Boolean = False
    Private _hdShowMax As Boolean = False
    Private _hdButtonOffset As Integer = 0
    Private _hdButtonGap As Integer = 2

    ''' <summary>
    ''' The boolean, alignment, offset, gap and bgColorBegin setters raise this only when the value
    ''' changes; Text, bgColorCenter, bgColorEnd, ForegroundColor, the two gradient properties and
    ''' HeaderHeight raise it on every assignment.
    ''' </summary>
    Public Event HeaderDetailsChanged()

    'sub-property
     <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
     <Description("Context Menu Strip that can be displayed when the user clicks the Activation Button")> _
    Public Property ActivationMenu() As ContextMenuStrip
        Get
            Return _hdActivationMenu
        End Get
        Set(ByVal value As ContextMenuStrip)
            _hdActivationMenu = value
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue lets the designer skip writing the property while it equals False and shows it
    ''' non-bold in the grid; the other DefaultValue attributes here work the same way.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False")> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <NotifyParentProperty(True)> _
    <Description("If True, the control will display the ActivationMenu when the user clicks the Activation Button")> _
    Public Property ShowActivationMenu() As Boolean
        Get
            Return _hdShowActivationMenu
        End Get
        Set(ByVal value As Boolean)
            ' Comparing first makes assigning the current value a no-op, so re-committing an
            ' unchanged value triggers no redraw.
            If Not value.Equals(_hdShowActivationMenu) Then
                _hdShowActivationMenu = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    <Description("If true, the Close button will be displayed on the far right side of the Header.")> _
    <NotifyParentProperty(True)> _
    <DefaultValue(GetType(Boolean), "False")> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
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

    <DefaultValue(GetType(Boolean), "False")> _
    <Description("If true, the Minimize Button will be displayed.")> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <NotifyParentProperty(True)> _
    Public Property ShowMin() As Boolean
        Get
            Return _hdShowMin
        End Get
        Set(ByVal value As Boolean)
            If Not value.Equals(_hdShowMin) Then
                _hdShowMin = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    'Loses Relevance If the WindowState (style property) of the container form is NOT  Windows.Maximized, but we show it for convenience
    <NotifyParentProperty(True)> _
   <RefreshPropertiesAttribute(RefreshProperties.All)> _
   <DefaultValue(GetType(Boolean), "False")> _
   <Description("If true, the Maximize Button will be displayed.")> _
   Public Property ShowMax() As Boolean
        Get
            Return _hdShowMax
        End Get
        Set(ByVal value As Boolean)
            If Not value.Equals(_hdShowMax) Then
                _hdShowMax = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <DefaultValue(GetType(Int32), "0")> _
    <NotifyParentProperty(True)> _
    <Description("Allows you to space the buttons ButtonOffset pixels from the Right Edge of the Header.")> _
    Public Property ButtonOffset() As Integer
        Get
            Return _hdButtonOffset
        End Get
        Set(ByVal value As Integer)
            ' Stored without a range check; the change test keeps a repeated value from raising
            ' the event.
            If Not value.Equals(_hdButtonOffset) Then
                _hdButtonOffset = value
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property

    <DefaultValue(GetType(Int32), "2")> _
    <NotifyParentProperty(True)> _
    <Description("Allows you to set the gap between buttons.  A range of 1-4 is currently allowed.")> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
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

    <DefaultValue(GetType(Boolean), "False")> _
    <Description("If True, the Header Text will be anti-aliased")> _
    <NotifyParentProperty(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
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

    <Description("The text displayed in the Header")> _
    <NotifyParentProperty(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    Public Property Text() As String
        Get
            Return _hdText
        End Get
        Set(ByVal value As String)
            ' Always raises the event, even for identical text, and Nothing is stored as given.
            _hdText = value
            RaiseEvent HeaderDetailsChanged()
        End Set
    End Property

    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <NotifyParentProperty(True)> _
    <DefaultValue(GetType(HeaderAlignmentType), "Left")> _
    <Description("The horizontal alignment of the text displayed in the Header")> _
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

    <Description("Background color of the Header")> _
    <Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <NotifyParentProperty(True)> _
    <DefaultValue(GetType(String), "227, 239, 255")> _
    Public Property bgColorBegin() As String
        Get
            Return _hd_BGColorBegin
        End Get
        Set(ByVal value As String)
            ' The comparison runs before the empty-string fallback, so "" always differs from the
            ' stored text: the default is restored and the event fires even if the default was
            ' already in place.
            If value <> _hd_BGColorBegin Then
                If value <> "" Then
                    _hd_BGColorBegin = value
                Else
                    _hd_BGColorBegin = "227, 239, 255"
                End If
                RaiseEvent HeaderDetailsChanged()
            End If
        End Set
    End Property


    <DefaultValue(GetType(String), "201,224,255")> _
    <NotifyParentProperty(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <Description("Background color of the Header")> _
   <Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property bgColorCenter() As String
        Get
            Return _hd_BGColorCenter
        End Get
        Set(ByVal value As String)
            ' Unlike bgColorBegin there is no change check, so every assignment raises the event;
            ' an empty string restores the literal default.
            If value <> "" Then
                _hd_BGColorCenter = value
            Else
                _hd_BGColorCenter = "201,224,255"
            End If

            RaiseEvent HeaderDetailsChanged()
        End Set
    End Property

    <Description("Background color of the Header")> _
    <Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <NotifyParentProperty(True)> _
    <DefaultValue(GetType(String), "175,210,255")> _
    Public Property bgColorEnd() As String
        Get
            Return _hd_BGColorEnd
        End Get
        Set(ByVal value As String)
            If value <> "" Then
                _hd_BGColorEnd = value
            Else
                _hd_BGColorEnd = "175,210,255"
            End If

            RaiseEvent HeaderDetailsChanged()
        End Set
    End Property

    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <NotifyParentProperty(True)> _
    <DefaultValue(GetType(GradientModeType), "Vertical")> _
    <Description("Gradient mode used to fill in the Header")> _
    Public Property bgGradientMode() As GradientModeType
        Get
            Return _hd_GradientMode
        End Get
        Set(ByVal value As GradientModeType)
            _hd_GradientMode = value
            RaiseEvent HeaderDetailsChanged()
        End Set
    End Property

    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <NotifyParentProperty(True)> _
    <Description("Percentage at which the Center color is at max.")> _
    Public Property bgGradientPercentage() As Single
        Get
            Return _hd_GradientPercent
        End Get
        Set(ByVal value As Single)
            ' Clamped to 0 to 100, e.g. 120 becomes 100 and -3 becomes 0, and listeners read the
            ' clamped value.
            If value < 0.0 Then
                _hd_GradientPercent = 0.0
            ElseIf value > 100.0 Then
                _hd_GradientPercent = 100.0
            Else
                _hd_GradientPercent = value
            End If
            RaiseEvent HeaderDetailsChanged()
        End Set
    End Property

    <DefaultValue(GetType(String), "21,66,139")> _
   <Description("The foreground color of the Header - this will change the color of the Text")> _
   <NotifyParentProperty(True)> _
   <Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
   <RefreshPropertiesAttribute(RefreshProperties.All)> _
   Public Property ForegroundColor() As String
        Get
            Return _hd_ForegroundColor
        End Get
        Set(ByVal value As String)
            ' Empty text restores DEFAULT_FOREGROUND_COLOR, which holds the same numbers as
            ' BorderDetailClass's default border color and differs only in spacing.
            If value <> "" Then
                _hd_ForegroundColor = value
            Else
                _hd_ForegroundColor = DEFAULT_FOREGROUND_COLOR
            End If
            RaiseEvent HeaderDetailsChanged()
        End Set
    End Property

    <Description("Height (in pixels) of the Header")> _
    <DefaultValue(GetType(Int32), "24")> _
    <NotifyParentProperty(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    Public Property HeaderHeight() As Integer
        Get
            Return _hdHeight
        End Get
        Set(ByVal value As Integer)
            ' Stored as given with no range check, and the event fires on every assignment.
            _hdHeight = value
            RaiseEvent HeaderDetailsChanged()

        End Set
    End Property

End Class

''' <summary>
''' Follows the same pattern as BorderDetailConverter: expandable in the grid, shown as "(...)", and
''' copying a header property by property.
''' </summary>
Friend Class bfHeaderDetConverter
    Inherits System.ComponentModel.ExpandableObjectConverter

    ''' <summary>
    ''' Both ConvertTo and ConvertFrom overwrite this field, so it only holds the last header either
    ''' was given.
    ''' </summary>
    Dim _myHeader As bfHeaderDetClass

    Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        ' Returning True for its own type lets the grid ask for a bfHeaderDetClass result, which
        ' ConvertTo gives back as it is.
        If destinationType Is GetType(bfHeaderDetClass) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        ' String sources are claimed, yet ConvertFrom only copies a bfHeaderDetClass and passes
        ' any other value, strings included, to the base converter.
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        ' The copy is built from value, the header given, whatever ConvertTo last saw.
        If TypeOf value Is bfHeaderDetClass Then
            _myHeader = CType(value, bfHeaderDetClass)
            Try
                ' The new header has no handlers attached yet, so the HeaderDetailsChanged events
                ' its setters raise here reach nobody. It shares the source's ActivationMenu.
                Dim newHead As New bfHeaderDetClass
                ' Because the setters are used, empty colors fall back to defaults and the
                ' percentage is clamped again; change-checked setters skip the event when a value
                ' equals the new header's default.
                newHead.Text = _myHeader.Text
                newHead.TextAlignment = _myHeader.TextAlignment
                newHead.bgColorBegin = _myHeader.bgColorBegin
                newHead.bgColorCenter = _myHeader.bgColorCenter
                newHead.bgColorEnd = _myHeader.bgColorEnd
                newHead.ForegroundColor = _myHeader.ForegroundColor
                newHead.bgGradientMode = _myHeader.bgGradientMode
                newHead.bgGradientPercentage = _myHeader.bgGradientPercentage
                newHead.ActivationMenu = _myHeader.ActivationMenu
                newHead.HeaderHeight = _myHeader.HeaderHeight
                newHead.AntiAliasText = _myHeader.AntiAliasText
                newHead.ShowActivationMenu = _myHeader.ShowActivationMenu
                newHead.ShowClose = _myHeader.ShowClose
                newHead.ShowMin = _myHeader.ShowMin
                newHead.ShowMax = _myHeader.ShowMax
                ' Setter order does not change the result, since no setter here reads another
                ' property.
                newHead.ButtonGap = _myHeader.ButtonGap
                newHead.ButtonOffset = _myHeader.ButtonOffset
                Return newHead
            Catch e As Exception
                Throw New ArgumentException( _
                    "CANNOT convert '" & value.ToString() & _
                    "' to type bfHeaderDetClass")
            End Try
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    'this method is only getting called if the Expand Glyph is visible next to the property name in the property editor
    'Now displays (...) because the description bound to this Converter is not displayed.
    Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(String) AndAlso TypeOf value Is bfHeaderDetClass Then
            _myHeader = value
            Return "(...)"
        End If
        ' Asking for the class's own type returns the same instance, not a copy; any other request
        ' goes to the base ExpandableObjectConverter.
        If destinationType Is GetType(bfHeaderDetClass) AndAlso TypeOf value Is bfHeaderDetClass Then Return value
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    Public Overloads Overrides Function IsValid(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object) As Boolean
        ' Always True, so this validation never blocks a value in the grid.
        Return True
    End Function

End Class
