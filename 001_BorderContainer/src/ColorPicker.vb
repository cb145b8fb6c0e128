''' <summary>
''' The colour picker that ColorEditor shows: red, green and blue from 0 to 255, a swatch of the
''' colour they make, and OK or Cancel, either of which closes it with that DialogResult.
''' </summary>
Public Class ColorPicker
    Inherits Form

    ''' <summary>
    ''' Assigned in the constructor by AddChannel; each spin box runs from 0 to 255, so the three
    ''' values always make a valid colour.
    ''' </summary>
    Private _Red, _Green, _Blue As NumericUpDown
    Private _Swatch As New Panel

    Public Sub New()
        Me.Text = "Color"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        ' 220 by 133 leaves a 10 px margin on the right and at the bottom: the swatch ends at x
        ' 210 and the buttons at y 100 + 23 = 123.
        Me.ClientSize = New Size(220, 133)

        _Red = AddChannel("Red", 10)
        _Green = AddChannel("Green", 40)
        _Blue = AddChannel("Blue", 70)
        ' The channel rows sit at y 10, 40 and 70, each 20 high, so an 82 px swatch starting at 10
        ' spans all three rows and ends at 92.
        _Swatch.Bounds = New Rectangle(140, 10, 70, 82)
        _Swatch.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(_Swatch)

        ' Enter presses OK and Escape presses Cancel. Lefts of 50 and 135 leave the 75 px buttons
        ' 10 px apart, and Cancel ends at x 210, in line with the swatch.
        Me.AcceptButton = AddButton("OK", DialogResult.OK, 50)
        Me.CancelButton = AddButton("Cancel", DialogResult.Cancel, 135)
    End Sub

    Public Property RGB() As Color
        Get
            Return Color.FromArgb(CInt(_Red.Value), CInt(_Green.Value), CInt(_Blue.Value))
        End Get
        Set(ByVal value As Color)
            _Red.Value = value.R
            _Green.Value = value.G
            _Blue.Value = value.B
            ' ValueChanged fires only when a value changes, so setting black on a fresh picker
            ' raises no event; without this line the swatch would keep its default colour. The
            ' alpha of the given colour is dropped.
            _Swatch.BackColor = RGB
        End Set
    End Property

    Private Function AddChannel(ByVal Caption As String, ByVal Top As Integer) As NumericUpDown
        Dim ChannelLabel As New Label
        ChannelLabel.Text = Caption
        ChannelLabel.Bounds = New Rectangle(10, Top + 2, 50, 20)
        Dim Channel As New NumericUpDown
        Channel.Maximum = 255
        Channel.Bounds = New Rectangle(65, Top, 60, 20)
        AddHandler Channel.ValueChanged, AddressOf ChannelChanged
        Me.Controls.Add(ChannelLabel)
        Me.Controls.Add(Channel)
        Return Channel
    End Function

    Private Function AddButton(ByVal Caption As String, ByVal Result As DialogResult, ByVal Left As Integer) As Button
        Dim FormButton As New Button
        FormButton.Text = Caption
        FormButton.DialogResult = Result
        FormButton.Bounds = New Rectangle(Left, 100, 75, 23)
        Me.Controls.Add(FormButton)
        Return FormButton
    End Function

    Private Sub ChannelChanged(ByVal sender As Object, ByVal e As EventArgs)
        _Swatch.BackColor = RGB
    End Sub

End Class
