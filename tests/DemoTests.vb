Imports BorderContainer
Imports BorderTester

''' <summary>
''' The demo window, created and shown as the program shows it.
''' </summary>
Public Class DemoTests

    <Fact>
    Sub CollapsingTheSample_IsLoggedUntilTrackingIsTurnedOff()
        Using demo As New BorderContainerDemo
            demo.Show()
            Application.DoEvents()
            ' Collapsing the demo's sample container must add a line to the events text.
            demo.bc.ToggleBorderState()
            Assert.Contains("BorderContainer Resized", demo.EventsText.Text)

            ' The events text is cleared first, so the absence check that follows is meaningful.
            ' Clicking tsResized is expected to stop the logging, so the next collapse adds no
            ' line.
            demo.txClearEvents.PerformClick()
            demo.tsResized.PerformClick()
            demo.bc.ToggleBorderState()
            Assert.DoesNotContain("BorderContainer Resized", demo.EventsText.Text)
        End Using
    End Sub

    <Fact>
    Sub PropertiesButtonOfTheCollapsedStrip_OpensTheGridInThePopup()
        Using demo As New BorderContainerDemo
            demo.Show()
            Application.DoEvents()
            ' The buttons are collected before the collapse. The Single call below fails unless
            ' exactly one button carries that name.
            Dim buttons As List(Of SideNavButton) = demo.PropsBorder.CollapsePanel.Controls.OfType(Of SideNavButton)().ToList()
            Assert.Equal(4, buttons.Count)

            demo.PropsBorder.ToggleBorderState()
            Application.DoEvents()
            ' The down and up messages go through WndProc as a real click does, so OnClick runs
            ' and raises SideButtonClicked.
            ClickControl(buttons.Single(Function(b) b.Name = "_BorderPropsSNB"), 10, 60)

            ' Single fails unless exactly one open BorderForm carries this header text, so a
            ' second popup would also fail the test.
            Dim popup As BorderForm = Application.OpenForms.OfType(Of BorderForm)().Single(Function(f) f.BorderDetails.HeaderDetails.Text = "BorderForm Demo")
            Assert.True(popup.Visible)
            Assert.Single(popup.Controls.OfType(Of PropertyGrid)())
        End Using
    End Sub

End Class
