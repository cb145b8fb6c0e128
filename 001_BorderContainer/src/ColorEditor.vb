' Edits a color property held as text in the property grid. GetEditControl parses the current text
' into a color and seeds a new ColorPicker with it. GetEditedValue turns the picker's result back
' into "R, G, B" text, and PaintValue draws a swatch. _myColor is shared by all three and holds
' the last color parsed, seeded or picked. GetEditedValue reads the picker kept from the last
' GetEditControl call, so that call must come first.
Option Strict On
Option Explicit On

Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class ColorEditor
    Inherits PropertyEditorBase

    Private WithEvents ColorPickerControl As ColorPicker
    Private _myColor As Color

    Protected Overloads Overrides Function GetEditControl( _
        ByVal PropertyName As String, ByVal CurrentValue As Object) _
        As Control

        ColorPickerControl = New ColorPicker

        Dim myColor As Color
        If Not CurrentValue Is Nothing Then
            myColor = ColorUtilities.GetColor(CurrentValue.ToString)
        Else
            ' An empty property starts the picker at white.
            myColor = Color.White
        End If
        _myColor = myColor

        ColorPickerControl.RGB = myColor
        _myColor = ColorPickerControl.RGB
        Return ColorPickerControl
    End Function

    Protected Overloads Overrides Function GetEditedValue( _
        ByVal EditControl As Control, _
        ByVal PropertyName As String, _
        ByVal OldValue As Object _
            ) As Object
        If ColorPickerControl Is Nothing Then
            Return OldValue
        End If

        If ColorPickerControl.DialogResult = DialogResult.Cancel Then
            Return OldValue
        End If

        Dim ResultColor As Color = ColorPickerControl.RGB
        _myColor = ResultColor
        ' Only red, green and blue are written, so an orange gives "255, 128, 0" and the alpha
        ' channel is dropped.
        Return ResultColor.R.ToString & ", " & ResultColor.G.ToString & ", " & ResultColor.B.ToString

    End Function

    ''' <summary>
    ''' Returning True makes the grid call PaintValue to draw a swatch beside the text.
    ''' </summary>
    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The swatch paints the color of the value being painted, inset by one pixel from the
    ''' bounds. Without a value it paints the last color this editor saw.
    ''' </summary>
    Public Overloads Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Dim width As Integer = e.Bounds.Width - 1
        Dim height As Integer = e.Bounds.Height - 1

        If e.Value IsNot Nothing Then _myColor = ColorUtilities.GetColor(e.Value.ToString)
        Using RectBrush As New SolidBrush(_myColor)
            e.Graphics.FillRectangle(RectBrush, e.Bounds.X + 1, e.Bounds.Y + 1, width, height)
        End Using
    End Sub

End Class
