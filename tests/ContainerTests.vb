Imports BorderContainer

''' <summary>
''' The BorderContainer panel and the BorderForm on real, shown forms: layout, collapse and reopen,
''' drag-resize, the Text link of the form, and the zero-height header.
''' </summary>
Public Class ContainerTests

    <Fact>
    Sub DisplayRectangle_LeavesOutOutlinesInnerBandsAndHeader()
        Dim bc As New BorderContainer.BorderContainer
        bc.Size = New Size(337, 189)
        bc.BorderDetails.HeaderDetails.HeaderHeight = 20
        Using f As Form = ShowInForm(bc)
            ' With a 20 px header the width loses 10 and the height loses 26. That leaves 5 px on
            ' the left and on the right, a top of 21, and 189 - 21 - 163 = 5 px at the bottom.
            Assert.Equal(New Rectangle(5, 21, 327, 163), bc.DisplayRectangle)
        End Using

        Using bf As New BorderForm
            bf.Show()
            ' These details and the size are changed after Show, so the expected rectangle is read
            ' from the live form. With an InnerBorderWidth of 4, each side takes 6 px (300 - 288 =
            ' 12), and the top takes 26 under a 25 px header.
            bf.BorderDetails.InnerBorderWidth = 4
            bf.BorderDetails.HeaderDetails.HeaderHeight = 25
            bf.Size = New Size(300, 200)
            Assert.Equal(New Rectangle(6, 26, 288, 168), bf.DisplayRectangle)
        End Using
    End Sub

    <Theory>
    <InlineData(DockStyle.None)>
    <InlineData(DockStyle.Left)>
    Sub ToggleBorderState_ShrinksToTheHeaderStripAndReopens(ByVal dock As DockStyle)
        Dim bc As New BorderContainer.BorderContainer
        bc.Bounds = New Rectangle(10, 10, 337, 189)
        bc.Dock = dock
        bc.BorderDetails.HeaderDetails.ShowCollapsePanel = True
        Dim shown As New Label With {.Name = "Shown"}
        ' A child that is hidden before the collapse must still be hidden after the reopen, so
        ' reopening cannot just make every child visible again.
        Dim hidden As New Label With {.Name = "Hidden", .Visible = False}
        bc.Controls.Add(shown)
        bc.Controls.Add(hidden)
        Dim states As New List(Of BorderContainer.BorderContainer.ResizeType)
        ' Each Resized state is logged, so the order and the number of events can be checked at
        ' the end.
        AddHandler bc.Resized, Sub(state) states.Add(state)

        Using f As Form = ShowInForm(bc)
            Dim openBounds As Rectangle = bc.Bounds
            bc.ToggleBorderState()
            Application.DoEvents()
            ' When docked left, the panel collapses to a strip 25 px wide. Otherwise it collapses
            ' to a strip 25 px high.
            If dock = DockStyle.Left Then
                Assert.Equal(25, bc.Width)
            Else
                Assert.Equal(25, bc.Height)
            End If
            Assert.False(shown.Visible)
            Assert.False(hidden.Visible)
            ' The panel is already closed, so asking for Closed again must raise no Resized event;
            ' the final log holds only one Closed.
            bc.ToggleBorderState(BorderContainer.BorderContainer.ResizeType.Closed)

            bc.ToggleBorderState()
            Application.DoEvents()
            ' Reopening must restore the exact bounds held before the collapse, location included.
            Assert.Equal(openBounds, bc.Bounds)
            Assert.True(shown.Visible)
            Assert.False(hidden.Visible)
            Assert.Equal("Closed,Opened", String.Join(",", states))
        End Using
    End Sub

    <Fact>
    Sub DragOnTheRightBand_ResizesAndReportsTheChange()
        Dim bc As New BorderContainer.BorderContainer
        bc.Bounds = New Rectangle(10, 10, 300, 200)
        Dim change As Integer() = Nothing
        AddHandler bc.DragResizeComplete, Sub(t, l, h, w) change = {t, l, h, w}

        Using f As Form = ShowInForm(bc)
            ' A move to x 298, 2 px inside the 300 px right edge, comes before the press, so the
            ' press lands on the right band.
            SendMouse(bc, WM_MOUSEMOVE, 298, 100)
            SendMouse(bc, WM_LBUTTONDOWN, 298, 100)
            SendMouse(bc, WM_MOUSEMOVE, 348, 100)
            ' Dragging from 298 to 348 adds 50 to the width only. The handler's arguments are top,
            ' left, height and width, which gives {0, 0, 0, 50}.
            SendMouse(bc, WM_LBUTTONUP, 348, 100)
            Assert.Equal(New Rectangle(10, 10, 350, 200), bc.Bounds)
            Assert.Equal({0, 0, 0, 50}, change)
        End Using
    End Sub

    <Fact>
    Sub BorderForm_TextAndHeaderTextFollowEachOther()
        Using bf As New BorderForm
            bf.Show()
            ' The link is checked in both directions: Text to the header text, then the header
            ' text back to Text.
            bf.Text = "Set as Text"
            Assert.Equal("Set as Text", bf.BorderDetails.HeaderDetails.Text)
            bf.BorderDetails.HeaderDetails.Text = "Set in the header"
            Assert.Equal("Set in the header", bf.Text)
        End Using
    End Sub

    <Fact>
    Sub WithoutHeader_TheInnerPanelsArePaintedAndTheHeaderButtonsHidden()
        Dim bc As New BorderContainer.BorderContainer
        bc.Size = New Size(300, 200)
        bc.BorderDetails.DisplayHeader = False
        Using f As Form = ShowInForm(bc), shot As New Bitmap(300, 200)
            bc.DrawToBitmap(shot, New Rectangle(0, 0, 300, 200))
            ' Pixel (2, 100) lies in the left band, which must still be painted in the expected
            ' colour when there is no header.
            Assert.Equal(Color.FromArgb(175, 210, 255).ToArgb(), shot.GetPixel(2, 100).ToArgb())
        End Using

        Using bf As New BorderForm
            bf.BorderDetails.InnerBorderWidth = 4
            bf.BorderDetails.BorderLines.InnerPanelShowAll = True
            bf.BorderDetails.HeaderDetails.ShowMin = True
            bf.BorderDetails.HeaderDetails.ShowMax = True
            bf.Size = New Size(300, 200)
            ' The header buttons are turned on before Show, and DoEvents lets layout run before
            ' their visibility is checked.
            bf.Show()
            Application.DoEvents()
            Assert.True(bf.Controls("_bcMax").Visible)
            ' Turning the header off on a shown form must paint the top band where the header was,
            ' at pixel (150, 3), and must hide both header buttons.
            bf.BorderDetails.DisplayHeader = False
            Using shot As New Bitmap(300, 200)
                bf.DrawToBitmap(shot, New Rectangle(0, 0, 300, 200))
                Assert.Equal(Color.FromArgb(175, 210, 255).ToArgb(), shot.GetPixel(150, 3).ToArgb())
                Assert.Equal(Color.FromArgb(175, 210, 255).ToArgb(), shot.GetPixel(2, 100).ToArgb())
            End Using
            Assert.False(bf.Controls("_bcMin").Visible)
            Assert.False(bf.Controls("_bcMax").Visible)
        End Using
    End Sub

    <Fact>
    Sub ZeroHeaderHeight_TurnsTheHeaderOffOnce()
        Dim bc As New BorderContainer.BorderContainer
        Using f As Form = ShowInForm(bc)
            ' A header height of 0 set on a shown control is expected to switch DisplayHeader off.
            bc.BorderDetails.HeaderDetails.HeaderHeight = 0
            Assert.False(bc.BorderDetails.DisplayHeader)
        End Using
    End Sub

End Class
