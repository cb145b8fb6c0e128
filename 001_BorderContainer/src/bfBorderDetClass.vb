' Holds the border, background and header settings of a control and presents them in the Windows
' Forms property grid. Colours are kept as comma-separated text, and empty input restores each
' colour's constant default. The scalar setters raise BorderDetailsChanged so that subscribers can
' react to any change, but replacing a nested HeaderDetails or BorderLines object raises nothing.
' bfBorderDetConverter makes the object expandable in the grid and shows it as "(...)". It also
' builds a new copy from an existing instance, passing the nested objects through the converters
' looked up for their types.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' A Class defining the basic details of Borders 
''' </summary>
<System.ComponentModel.TypeConverter(GetType(bfBorderDetConverter))> _
Public Class bfBorderDetClass
#Region "Constant Declarations"
    ''' <summary>
    ''' These defaults are used three ways: as the constructor's starting values, as the fallback
    ''' for empty input, and as the DefaultValue entries the grid compares against. Changing one
    ''' therefore changes all three uses together.
    ''' </summary>
    Private Const DEFAULT_BORDER_COLOR As String = "21, 66, 139"
    Private Const DEFAULT_BG_BEGIN As String = "240, 243, 247"
    Private Const DEFAULT_BG_CENTER As String = "225, 229, 237"
    Private Const DEFAULT_BG_END As String = "237, 240, 245"

#End Region

#Region "Private Class Member Declarations"

    Private _bdBorderColor As String
    Private _bdBackClrBegin As String
    Private _bdBackClrCenter As String
    Private _bdBackClrEnd As String
    Private _bdBackGradMode As GradientModeType
    Private _bdBackGradPerc As Single
    Private _bdInnerBorderWidth As Integer
    Private _bdDisplayHeader As Boolean
    ''' <summary>
    ''' Both nested objects are created with the instance, so they are Nothing only if a caller
    ''' assigns Nothing through their setters.
    ''' </summary>
    Private _HeaderDetails As New bfHeaderDetClass
    Private _BorderLines As New BorderLinesClass

    ''' <summary>
    ''' Every member except None has the same number as its LinearGradientMode counterpart, so it
    ''' can be cast straight across. None (-1) has no counterpart and must be checked before any
    ''' such cast.
    ''' </summary>
    Public Enum GradientModeType
        None = -1
        Horizontal = LinearGradientMode.Horizontal
        Vertical = LinearGradientMode.Vertical
        ForwardDiagonal = LinearGradientMode.ForwardDiagonal
        BackwardDiagonal = LinearGradientMode.BackwardDiagonal
    End Enum
#End Region

#Region "Private Class Methods"

    ''' <summary>
    ''' Raised by every setter except HeaderDetails and BorderLines, even when the new value equals
    ''' the old one. It carries no arguments, so a handler must read back whatever it needs.
    ''' </summary>
    Public Event BorderDetailsChanged()

#End Region

#Region "Class Properties"

    Public Property bgGradientMode() As GradientModeType
        Get
            Return _bdBackGradMode
        End Get
        Set(ByVal Value As GradientModeType)
            _bdBackGradMode = Value
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Out-of-range input is clamped rather than rejected: 150 is stored as 100 and -5 as 0.
    ''' </summary>
    Public Property bgGradientPercentage() As Single
        Get
            Return _bdBackGradPerc
        End Get
        Set(ByVal Value As Single)
            If Value > 100 Then
                _bdBackGradPerc = 100
            ElseIf Value < 0 Then
                _bdBackGradPerc = 0
            Else
                _bdBackGradPerc = Value
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    ''' <summary>
    ''' ColorEditor is registered as this value's editor in the grid. NotifyParentProperty lets the
    ''' parent entry refresh when this sub-property changes.
    ''' </summary>
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All), System.ComponentModel.DefaultValue(GetType(String), DEFAULT_BG_BEGIN), _
    System.ComponentModel.Description("Start color of the Background gradient."), System.ComponentModel.Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.NotifyParentProperty(True)> _
    Public Property bgColorBegin() As String
        Get
            Return _bdBackClrBegin
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing as "", so both an empty string and Nothing
            ' restore the default. Any other text is stored exactly as given, without checking its
            ' form.
            If Value <> "" Then
                _bdBackClrBegin = Value
            Else
                _bdBackClrBegin = DEFAULT_BG_BEGIN
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All), System.ComponentModel.DefaultValue(GetType(String), DEFAULT_BG_CENTER), _
    System.ComponentModel.Description("Middle color of the background gradient."), System.ComponentModel.Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.NotifyParentProperty(True)> _
    Public Property bgColorCenter() As String
        Get
            Return _bdBackClrCenter
        End Get
        Set(ByVal Value As String)
            If Value <> "" Then
                _bdBackClrCenter = Value
            Else
                _bdBackClrCenter = DEFAULT_BG_CENTER
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All), System.ComponentModel.DefaultValue(GetType(String), DEFAULT_BG_END), _
    System.ComponentModel.Description("Final color of the background gradient - also the fill color if no gradient is used."), _
    System.ComponentModel.Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.NotifyParentProperty(True)> _
    Public Property bgColorEnd() As String
        Get
            Return _bdBackClrEnd
        End Get
        Set(ByVal Value As String)
            If Value <> "" Then
                _bdBackClrEnd = Value
            Else
                _bdBackClrEnd = DEFAULT_BG_END
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property
    ''' <summary>
    ''' DesignerSerializationVisibility.Content makes the designer write out the members of the
    ''' nested object rather than the object itself. This TypeConverter attribute applies to this
    ''' property only.
    ''' </summary>
    <System.ComponentModel.Description("Expand to display all of the Header-Specific detail properties"), _
    System.ComponentModel.TypeConverter(GetType(HeaderDetailConverter)), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property HeaderDetails() As bfHeaderDetClass
        Get
            Return _HeaderDetails
        End Get
        Set(ByVal Value As bfHeaderDetClass)
            ' Accepts Nothing and raises no BorderDetailsChanged, unlike the scalar setters.
            _HeaderDetails = Value
        End Set
    End Property

    <System.ComponentModel.Description("Expand to set Border Line display properties"), _
    System.ComponentModel.TypeConverter(GetType(BorderLinesConverter)), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
     Public Property BorderLines() As BorderLinesClass
        Get
            Return _BorderLines
        End Get
        Set(ByVal Value As BorderLinesClass)
            _BorderLines = Value
        End Set
    End Property

    <System.ComponentModel.Description("Draws the border at the top of the control if true."), _
    System.ComponentModel.DefaultValue(GetType(String), DEFAULT_BORDER_COLOR), System.ComponentModel.Editor(GetType(ColorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
     Public Property BorderColor() As String
        Get
            Return _bdBorderColor
        End Get
        Set(ByVal Value As String)
            If Value <> "" Then
                _bdBorderColor = Value
            Else
                _bdBorderColor = DEFAULT_BORDER_COLOR
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

    <System.ComponentModel.Description("Displays the Header if True"), System.ComponentModel.DefaultValue(GetType(Boolean), "True"), _
    System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
     Public Property DisplayHeader() As Boolean
         Get
             Return _bdDisplayHeader
         End Get
         Set(ByVal Value As Boolean)
             _bdDisplayHeader = Value
             RaiseEvent BorderDetailsChanged()
         End Set
     End Property

    <System.ComponentModel.Description("The Width of the Inner Border - Set to 0 for none. 10 is the max"), _
    System.ComponentModel.DefaultValue(GetType(Integer), "3"), System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Property InnerBorderWidth() As Integer
        Get
            Return _bdInnerBorderWidth
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range input is not clamped: a modal message box appears and the width becomes
            ' 0, so 12 ends up as 0 rather than 10. The event is raised either way.
            If Value >= 0 And Value <= 10 Then
                _bdInnerBorderWidth = Value
            Else
                MsgBox("Inner Border Size can be set from 0 to 10", , "Invalid Inner Border Width")
                _bdInnerBorderWidth = 0
            End If
            RaiseEvent BorderDetailsChanged()
        End Set
    End Property

#End Region

#Region "Class Constructor"

    ''' <summary>
    ''' The fields are assigned directly, so construction raises no events. Width 3 and a shown
    ''' header match their DefaultValue attributes; gradient mode and percentage carry no such
    ''' attribute.
    ''' </summary>
    Public Sub New()
        _bdBorderColor = DEFAULT_BORDER_COLOR
        _bdBackClrBegin = DEFAULT_BG_BEGIN
        _bdBackClrCenter = DEFAULT_BG_CENTER
        _bdBackClrEnd = DEFAULT_BG_END
        _bdBackGradMode = GradientModeType.Vertical
        _bdBackGradPerc = 75
        _bdInnerBorderWidth = 3
        _bdDisplayHeader = True

    End Sub
#End Region
End Class

#Region "Converter Class - Private"
''' <summary>
''' Inheriting ExpandableObjectConverter gives the grid one expandable row per public property. This
''' class adds the display text and instance copying.
''' </summary>
Friend Class bfBorderDetConverter

    Inherits ExpandableObjectConverter
    ''' <summary>
    ''' Holds the last instance passed to ConvertTo or ConvertFrom. ConvertFrom overwrites it before
    ''' reading, so copying never depends on an earlier call.
    ''' </summary>
    Private _myBorder As bfBorderDetClass

    ''' <summary>
    ''' Conversion to the class's own type is answered in ConvertTo by returning the same instance;
    ''' every other target type goes to the base class.
    ''' </summary>
    Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean

        If destinationType Is GetType(bfBorderDetClass) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)

    End Function
    Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        ' ConvertFrom copies only bfBorderDetClass instances; a string source is passed on to the
        ' base ConvertFrom.
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        ' Fields are copied from value, the instance given, whatever ConvertTo last cached.
        If TypeOf value Is bfBorderDetClass Then
            _myBorder = CType(value, bfBorderDetClass)
            Try
                ' HeaderDetails and BorderLines are copied through their own converters. The
                ' setters raise BorderDetailsChanged, but nothing is subscribed to a new instance
                ' yet.
                Dim newBorder As bfBorderDetClass = New bfBorderDetClass

                ' The copy is assigned through the public setters, so their checks run again. The
                ' source values were themselves set through those checks or the constructor, so
                ' they pass unchanged.
                newBorder.BorderColor = _myBorder.BorderColor
                newBorder.DisplayHeader = _myBorder.DisplayHeader

                ' The source width is always within 0 to 10, so this assignment never shows the
                ' message box.
                newBorder.InnerBorderWidth = _myBorder.InnerBorderWidth

                newBorder.bgGradientMode = _myBorder.bgGradientMode
                newBorder.bgGradientPercentage = _myBorder.bgGradientPercentage

                newBorder.bgColorBegin = _myBorder.bgColorBegin
                newBorder.bgColorCenter = _myBorder.bgColorCenter
                newBorder.bgColorEnd = _myBorder.bgColorEnd
                ' The Object each converter returns is cast implicitly at run time. A result of
                ' another type throws InvalidCastException, which the Catch below turns into an
                ' ArgumentException.
                newBorder.HeaderDetails = TypeDescriptor.GetConverter(GetType(bfHeaderDetClass)).ConvertFrom(_myBorder.HeaderDetails)
                newBorder.BorderLines = TypeDescriptor.GetConverter(GetType(BorderLinesClass)).ConvertFrom(_myBorder.BorderLines)

                Return newBorder
            Catch ex As Exception
                ' Any failure during copying, including one inside the nested converters, surfaces
                ' here with the source's ToString text in the message. The original exception is
                ' not attached as InnerException.
                Throw New ArgumentException("CANNOT convert '" & value.ToString & "' to type bfBorderDetClass")
            End Try
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function
    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(String) AndAlso TypeOf value Is bfBorderDetClass Then
            ' The instance is cached here; ConvertFrom replaces it with the value it copies.
            _myBorder = CType(value, bfBorderDetClass)
            ' The grid shows this fixed text in place of a summary; the expandable sub-properties
            ' carry the detail.
            Return "(...)"
        End If
        ' Returns the same instance, not a copy; only ConvertFrom builds a new object.
        If destinationType Is GetType(bfBorderDetClass) AndAlso TypeOf value Is bfBorderDetClass Then Return value
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    Public Overloads Overrides Function IsValid(ByVal context As ITypeDescriptorContext, ByVal value As Object) As Boolean
        ' Every value is reported valid without being inspected, so range rules are enforced only
        ' in the setters.
        Return True
    End Function
End Class
#End Region
