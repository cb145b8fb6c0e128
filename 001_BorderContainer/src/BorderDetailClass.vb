' Holds the appearance settings of a bordered container for the design-time property grid: border
' color, three background colors, gradient mode and percentage, inner border width and header
' visibility, plus nested header and border-line settings objects. Each scalar setter normalizes
' its input and then raises BorderDetailsChanged so a listener can redraw. Empty color strings
' fall back to defaults, the percentage is clamped and the width is limited to 0 to 10.
' BorderDetailConverter makes the object expandable in the grid and shows it as "(...)". It builds
' a copy by reading every property from a source instance and running the nested objects through
' their own converters.
Imports System.ComponentModel
Imports System.ComponentModel.Design

<TypeConverter(GetType(BorderDetailConverter))> _
Public Class BorderDetailClass
    Inherits System.Object

    'Note: in the design-time environment, compiles using TypeConverters!!!
    Public Enum GradientModeType
        ''' <summary>
        ''' None sits at -1, so Horizontal through BackwardDiagonal get 0 to 3 by implicit
        ''' numbering.
        ''' </summary>
        None = -1
        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
    End Enum

    ''' <summary>
    ''' Defaults are kept as text, the same form the color properties store and their DefaultValue
    ''' attributes repeat; a setter given an empty string falls back to the matching constant.
    ''' </summary>
    Const DEFAULT_BORDER_COLOR As String = "21, 66, 139"
    Const DEFAULT_BG_BEGIN As String = "240, 243, 247"
    Const DEFAULT_BG_CENTER As String = "225, 229, 237"
    Const DEFAULT_BG_END As String = "237, 240, 245"

    'private members
    Private _bdBorderColor As String = DEFAULT_BORDER_COLOR
    Private _bdBackClrBegin As String = DEFAULT_BG_BEGIN
    Private _bdBackClrCenter As String = DEFAULT_BG_CENTER
    Private _bdBackClrEnd As String = DEFAULT_BG_END
    Private _bdBackGradMode As GradientModeType = GradientModeType.Vertical
    ''' <summary>
    ''' Starts at 75, inside the 0 to 100 range that bgGradientPercentage enforces.
    ''' </summary>
    Private _bdBackGradPerc As Single = 75.0
    Private _bdInnerBorderWidth As Integer = 3
    Private _bdDisplayHeader As Boolean = True

    ''' <summary>
    ''' Each instance owns its nested settings objects from construction, so these getters return
    ''' Nothing only if a caller assigns Nothing.
    ''' </summary>
    Private _HeaderDetails As New HeaderDetailClass
    Private _BorderLines As New BorderLinesClass

''' <summary>
''' Raised after every assignment to a scalar property, even when the value is unchanged; assigning
''' HeaderDetails or BorderLines does not raise it.
''' </summary>
Public Event BorderDetailsChanged()


Public Property bgGradientMode() As GradientModeType
        Get
            Return _bdBackGradMode
        End Get
        Set(ByVal value As GradientModeType)
            _bdBackGradMode = value
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    Public Property bgGradientPercentage() As Single
        Get
            Return _bdBackGradPerc
        End Get
        Set(ByVal value As Single)
            ' Out-of-range input is clamped rather than rejected: 150 is stored as 100 and -5 as
            ' 0, and the event is still raised.
            If value > 100.0 Then
                _bdBackGradPerc = 100.0
            ElseIf value < 0.0 Then
                _bdBackGradPerc = 0.0
            Else
                _bdBackGradPerc = value
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    ''' <summary>
    ''' NotifyParentProperty makes the grid refresh the parent entry when this changes, and
    ''' RefreshProperties.All makes it re-read every property afterwards; DefaultValue lets the
    ''' designer skip writing an unchanged value.
    ''' </summary>
    <DefaultValue(GetType(String), "240, 243, 247")> _
    <NotifyParentProperty(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <Description("Start color of the Background gradient.")> _
    <Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property bgColorBegin() As String
        Get
            Return _bdBackClrBegin
        End Get
        Set(ByVal value As String)
            ' An empty string restores DEFAULT_BG_BEGIN; any other text is stored as given, with
            ' no format check here.
            If value <> "" Then
                _bdBackClrBegin = value
            Else
                _bdBackClrBegin = DEFAULT_BG_BEGIN
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    <DefaultValue(GetType(String), "225, 229, 237")> _
    <NotifyParentProperty(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <Description("Middle color of the background gradient.")> _
    <Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property bgColorCenter() As String
        Get
            Return _bdBackClrCenter
        End Get
        Set(ByVal value As String)
            If value <> "" Then
                _bdBackClrCenter = value
            Else
                _bdBackClrCenter = DEFAULT_BG_CENTER
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    <DefaultValue(GetType(String), "237, 240, 245")> _
    <NotifyParentProperty(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <Description("Final color of the background gradient - also the fill color if no gradient is used.")> _
    <Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property bgColorEnd() As String
        Get
            Return _bdBackClrEnd
        End Get
        Set(ByVal value As String)
            If value <> "" Then
                _bdBackClrEnd = value
            Else
                _bdBackClrEnd = DEFAULT_BG_END
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    ''' <summary>
    ''' The converter attribute gives the grid an expand glyph, and Content serialization makes the
    ''' designer write the nested object's properties rather than a new instance.
    ''' </summary>
    <TypeConverter(GetType(HeaderDetailConverter))> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Description("Expand to display all of the Header-Specific detail properties")> _
    Public Property HeaderDetails() As HeaderDetailClass
        Get
            Return _HeaderDetails
        End Get
        Set(ByVal value As HeaderDetailClass)
            ' Swapping the whole object raises no BorderDetailsChanged, so listeners hear nothing
            ' until a scalar property is set.
            _HeaderDetails = value
        End Set
    End Property

    <TypeConverter(GetType(BorderLinesConverter))> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Description("Expand to set Border Line display properties")> _
    Public Property BorderLines() As BorderLinesClass
        Get
            Return _BorderLines
        End Get
        Set(ByVal value As BorderLinesClass)
            _BorderLines = value
        End Set
    End Property

    <NotifyParentProperty(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <DefaultValue(GetType(String), "21, 66, 139")> _
    <Description("Draws the border at the top of the control if true.")> _
    <Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property BorderColor() As String
        Get
            Return _bdBorderColor
        End Get
        Set(ByVal value As String)
            If value <> "" Then
                _bdBorderColor = value
            Else
                _bdBorderColor = DEFAULT_BORDER_COLOR
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    <NotifyParentProperty(True)> _
    <DefaultValue(GetType(Boolean), "True")> _
    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <Description("Displays the Header if True")> _
    Public Property DisplayHeader() As Boolean
        Get
            Return _bdDisplayHeader
        End Get
        Set(ByVal value As Boolean)
            _bdDisplayHeader = value
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    <RefreshPropertiesAttribute(RefreshProperties.All)> _
    <NotifyParentProperty(True)> _
    <Description("The Width of the Inner Border - Set to 0 for none. 10 is the max")> _
  <DefaultValue(GetType(Int32), "3")> _
    Public Property InnerBorderWidth() As Integer
        Get
            Return _bdInnerBorderWidth
        End Get
        Set(ByVal value As Integer)
            ' Accepts 0 through 10 inclusive; anything else, e.g. 12 or -1, shows a message box
            ' and stores 0, and the event is raised in both cases.
            If value >= 0 And value <= 10 Then
                _bdInnerBorderWidth = value
            Else
                MsgBox("Inner Border Size can be set from 0 to 10", MsgBoxStyle.OkOnly, "Invalid Inner Border Width")
                _bdInnerBorderWidth = 0
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property


End Class

Friend Class BorderDetailConverter
    Inherits System.ComponentModel.ExpandableObjectConverter

    ''' <summary>
    ''' Both ConvertTo and ConvertFrom overwrite this field, so it only holds the instance from the
    ''' most recent call.
    ''' </summary>
    Dim _myBorder As BorderDetailClass

    Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        ' Claiming its own type as a target lets ConvertTo hand the same instance back when asked
        ' for BorderDetailClass.
        If destinationType Is GetType(BorderDetailClass) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function


    Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        ' Strings are claimed here, but ConvertFrom only builds a copy from a BorderDetailClass;
        ' any other value, strings included, goes to the base converter.
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function


    Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        ' The copy is made from value, the instance given, whatever ConvertTo last saw.
        If TypeOf value Is BorderDetailClass Then
            _myBorder = CType(value, BorderDetailClass)
            Try
                ' HeaderDetails and BorderLines are copied through their own converters, so the
                ' copy holds new instances with the same settings. The new object has no handlers
                ' yet, so the BorderDetailsChanged events raised by these setters reach nobody.
                Dim newBrdr As New BorderDetailClass

                ' Scalar settings go through the public setters, so empty colors fall back to
                ' defaults and the percentage and width pass their checks again on the way in.
                newBrdr.BorderColor = _myBorder.BorderColor
                newBrdr.DisplayHeader = _myBorder.DisplayHeader
                newBrdr.InnerBorderWidth = _myBorder.InnerBorderWidth
                newBrdr.bgGradientMode = _myBorder.bgGradientMode
                newBrdr.bgGradientPercentage = _myBorder.bgGradientPercentage
                newBrdr.bgColorBegin = _myBorder.bgColorBegin
                newBrdr.bgColorCenter = _myBorder.bgColorCenter
                newBrdr.bgColorEnd = _myBorder.bgColorEnd
                newBrdr.HeaderDetails = TypeDescriptor.GetConverter(GetType(HeaderDetailClass)).ConvertFrom(_myBorder.HeaderDetails)
                newBrdr.BorderLines = TypeDescriptor.GetConverter(GetType(BorderLinesClass)).ConvertFrom(_myBorder.BorderLines)

                Return newBrdr
            Catch e As Exception
                Throw New ArgumentException( _
                    "CANNOT convert '" & value.ToString() & _
                    "' to type BorderDetailClass")
            End Try
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function


    Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(String) AndAlso TypeOf value Is BorderDetailClass Then
            _myBorder = value
            ' The grid shows this fixed text on the collapsed row, and the details appear only
            ' when the node is expanded.
            Return "(...)"
        End If
        If destinationType Is GetType(BorderDetailClass) AndAlso TypeOf value Is BorderDetailClass Then Return value
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function


    Public Overloads Overrides Function IsValid(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object) As Boolean
        ' Every value is reported valid, so this check never makes the grid reject an edit.
        Return True
    End Function

End Class
