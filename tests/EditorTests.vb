Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports BorderContainer

''' <summary>
''' ColorEditor through PropertyEditorBase, with a double in the grid's place.
''' </summary>
Public Class EditorTests

    ''' <summary>
    ''' Stands in for the property grid: it answers for the edited property and, when asked to show
    ''' the picker, notes the colour it opened with, picks a colour and ends with the given result.
    ''' </summary>
    Private Class GridDouble
        Implements ITypeDescriptorContext, IWindowsFormsEditorService

        ''' <summary>
        ''' Pick and Result are set before EditValue runs. OpenedWith is filled in by ShowDialog.
        ''' </summary>
        Public Pick As Color
        Public Result As DialogResult
        Public OpenedWith As Color

        ''' <summary>
        ''' No window is shown. The cast throws if the editor hands over any form other than a
        ''' ColorPicker.
        ''' </summary>
        Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Dim picker As ColorPicker = CType(dialog, ColorPicker)
            OpenedWith = picker.RGB
            ' Setting RGB repaints the picker's swatch and stands in for the user's choice.
            picker.RGB = Pick
            picker.DialogResult = Result
            Return Result
        End Function

        Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
            ' PropertyEditorBase sends any control that is not a Form here, so a drop-down path
            ' fails the test.
            Throw New NotSupportedException
        End Sub

        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub

        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            ' Only the editor service is offered; EditValue asks for nothing else.
            Return If(serviceType Is GetType(IWindowsFormsEditorService), Me, Nothing)
        End Function

        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
            Get
                ' EditValue passes this descriptor's name, "bgColorEnd", on to the editor's two
                ' overrides.
                Return TypeDescriptor.GetProperties(GetType(HeaderDetailClass))("bgColorEnd")
            End Get
        End Property

        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function

        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub
    End Class

    <Fact>
    Sub EditValue_GivesThePickedColourOnOkAndTheOldValueOnCancel()
        Dim editor As New ColorEditor
        Dim grid As New GridDouble With {.Pick = Color.FromArgb(200, 30, 60), .Result = DialogResult.OK}
        ' The value goes in as "175,210,255" and must come back with spaces after the commas, as
        ' "200, 30, 60".
        Assert.Equal("200, 30, 60", editor.EditValue(grid, grid, "175,210,255"))
        ' The picker must open on the current value of the property.
        Assert.Equal(Color.FromArgb(175, 210, 255), grid.OpenedWith)
        Using swatch As New Bitmap(40, 30), g As Graphics = Graphics.FromImage(swatch)
            ' The value passed is Nothing, yet the test expects the swatch to show the colour this
            ' editor just picked. Pixel (25, 19) lies inside the rectangle, which spans x 20 to 29
            ' and y 15 to 22.
            editor.PaintValue(New System.Drawing.Design.PaintValueEventArgs(grid, Nothing, g, New Rectangle(20, 15, 10, 8)))
            Assert.Equal(Color.FromArgb(200, 30, 60).ToArgb(), swatch.GetPixel(25, 19).ToArgb())
        End Using

        Using swatch As New Bitmap(40, 30), g As Graphics = Graphics.FromImage(swatch)
            Dim other As New ColorEditor
            ' A fresh editor that is given a value paints that value.
            other.PaintValue(New System.Drawing.Design.PaintValueEventArgs(grid, "10, 20, 30", g, New Rectangle(20, 15, 10, 8)))
            Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), swatch.GetPixel(25, 19).ToArgb())
        End Using

        grid.Result = DialogResult.Cancel
        ' On Cancel the old string comes back unchanged, still without spaces.
        Assert.Equal("175,210,255", editor.EditValue(grid, grid, "175,210,255"))
    End Sub

End Class
