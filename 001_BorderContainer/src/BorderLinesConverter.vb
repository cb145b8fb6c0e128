Imports System.ComponentModel
Imports System.Globalization

''' <summary>
''' Lets the property grid show a BorderLinesClass as a set of expandable flags.
''' </summary>
Friend Class BorderLinesConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' ConvertTo sets this field and ConvertFrom reads it. ConvertFrom copies from this last
    ''' remembered instance, not from its own argument.
    ''' </summary>
    Private _myLines As BorderLinesClass

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        If destinationType Is GetType(BorderLinesClass) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function


    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is BorderLinesClass Then
            Dim ctl As BorderLinesClass
            Try

                ctl = New BorderLinesClass

                ' The "all" flags are assigned before the sides. The side setters that follow then
                ' recompute them, so the copy ends with flags that match its sides.
                ctl.ShowAllOutlines = _myLines.ShowAllOutlines
                ctl.ShowBottomOutLine = _myLines.ShowBottomOutLine
                ctl.ShowLeftOutLine = _myLines.ShowLeftOutLine
                ctl.ShowRightOutLine = _myLines.ShowRightOutLine
                ctl.ShowTopOutLine = _myLines.ShowTopOutLine
                ctl.InnerPanelShowAll = _myLines.InnerPanelShowAll
                ctl.InnerPanelShowTop = _myLines.InnerPanelShowTop
                ctl.InnerPanelShowRight = _myLines.InnerPanelShowRight
                ctl.InnerPanelShowBottom = _myLines.InnerPanelShowBottom
                ctl.InnerPanelShowLeft = _myLines.InnerPanelShowLeft

                Return ctl

            Catch ex As Exception
                ' Any exception during the copy is rethrown as an ArgumentException that names the
                ' value's text.
                Throw New ArgumentException("CANNOT convert '" + value.ToString() + "' to type BorderLinesClass")
            End Try
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If (destinationType Is GetType(String)) AndAlso (TypeOf value Is BorderLinesClass) Then
            ' The instance is remembered here for a later ConvertFrom.
            _myLines = CType(value, BorderLinesClass)
            Return _myLines
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function


    ''' <summary>
    ''' Every value is accepted as valid.
    ''' </summary>
    Public Overrides Function IsValid(ByVal context As ITypeDescriptorContext, ByVal value As Object) As Boolean
        Return True
    End Function
End Class
