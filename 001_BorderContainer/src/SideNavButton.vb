''' <summary>
''' A button for the narrow strip of a collapsed BorderContainer's CollapsePanel: its icon at the
''' top and its text running down the strip, as the collapsed header's text does. A click raises
''' SideButtonClicked with the button as sender. A FillerPanel only fills the rest of the strip:
''' it paints no icon or text and raises no event.
''' </summary>
Public Class SideNavButton
    Inherits System.Windows.Forms.Control

    Private _ButtonText As String = ""
    Private _ButtonIcon As Image
    Private _AntiAliasText As Boolean = False
    Private _FillerPanel As Boolean = False

    Public Event SideButtonClicked(ByVal sender As Object)

    Public Sub New()
        MyBase.New()
        Me.ResizeRedraw = True
    End Sub

    Public Property ButtonText() As String
        Get
            Return _ButtonText
        End Get
        Set(ByVal value As String)
            _ButtonText = value : Me.Invalidate()
        End Set
    End Property

    Public Property ButtonIcon() As Image
        Get
            Return _ButtonIcon
        End Get
        Set(ByVal value As Image)
            _ButtonIcon = value : Me.Invalidate()
        End Set
    End Property

    Public Property AntiAliasText() As Boolean
        Get
            Return _AntiAliasText
        End Get
        Set(ByVal value As Boolean)
            _AntiAliasText = value : Me.Invalidate()
        End Set
    End Property

    Public Property FillerPanel() As Boolean
        Get
            Return _FillerPanel
        End Get
        Set(ByVal value As Boolean)
            _FillerPanel = value : Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The icon is centred 4 px from the top, and the text runs downwards below it, drawn in a
    ''' frame turned 90 degrees (glyph tops to the right). A line at the bottom edge separates one
    ''' button from the next.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        If _FillerPanel Then Exit Sub

        Dim TextTop As Integer = 4
        If Not IsNothing(_ButtonIcon) Then
            e.Graphics.DrawImage(_ButtonIcon, CInt((Me.Width - _ButtonIcon.Width) / 2), 4, _ButtonIcon.Width, _ButtonIcon.Height)
            TextTop += _ButtonIcon.Height + 4
        End If

        If _AntiAliasText Then e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        Dim ts As New StringFormat(StringFormatFlags.NoWrap)
        ts.Trimming = StringTrimming.EllipsisCharacter
        ts.LineAlignment = StringAlignment.Center
        Dim tb As New SolidBrush(Me.ForeColor)
        e.Graphics.TranslateTransform(Me.Width, TextTop)
        e.Graphics.RotateTransform(90)
        e.Graphics.DrawString(_ButtonText, Me.Font, tb, New RectangleF(0, 0, Me.Height - TextTop, Me.Width), ts)
        e.Graphics.ResetTransform()
        e.Graphics.DrawLine(SystemPens.ControlDark, 0, Me.Height - 1, Me.Width, Me.Height - 1)
        tb.Dispose()
        ts.Dispose()
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        If Not _FillerPanel Then RaiseEvent SideButtonClicked(Me)
    End Sub

End Class
