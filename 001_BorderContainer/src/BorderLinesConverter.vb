' Lets the property grid show a BorderLinesClass as an expandable row and make copies of one.
' ConvertTo supplies the collapsed text, while the child rows come from the
' ExpandableObjectConverter base. ConvertFrom builds a new instance from an existing one by
' copying its flags through the public setters. _myLines is shared by both methods and is
' overwritten on every call to either.
Imports System.ComponentModel
Imports System.Globalization

Friend Class BorderLinesConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' ConvertTo remembers the instance it shows here. ConvertFrom first sets it to its own
    ''' argument, so the copy is always made from the value given.
    ''' </summary>
    Private _myLines As BorderLinesClass

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        If destinationType Is GetType(BorderLinesClass) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    ''' <summary>
    ''' Strings are reported as convertible, but ConvertFrom below handles only a BorderLinesClass
    ''' value itself. Any other value, a string included, is passed to the base converter.
    ''' </summary>
    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function


    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is BorderLinesClass Then
            _myLines = CType(value, BorderLinesClass)
            Dim ctl As BorderLinesClass
            Try

                ctl = New BorderLinesClass

                ' ShowAllOutlines is copied before the sides, and InnerPanelShowAll before the
                ' panels. Each aggregate therefore ends up recomputed by the side setters from the
                ' copied sides rather than taken from the source.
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
                ' Any failure while copying is reported as an ArgumentException that carries the
                ' value's text.
                Throw New ArgumentException("CANNOT convert '" + value.ToString() + "' to type BorderLinesClass")
            End Try
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If (destinationType Is GetType(String)) AndAlso (TypeOf value Is BorderLinesClass) Then
            ' "(...)" is the collapsed-row text; the flags show as expandable child rows.
            _myLines = CType(value, BorderLinesClass)
            Return "(...)"
        End If
        If destinationType Is GetType(BorderLinesClass) AndAlso TypeOf value Is BorderLinesClass Then Return value
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function


    ''' <summary>
    ''' Every value is accepted.
    ''' </summary>
    Public Overrides Function IsValid(ByVal context As ITypeDescriptorContext, ByVal value As Object) As Boolean
        Return True
    End Function
End Class
