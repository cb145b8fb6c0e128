''' <summary>
''' A demo form that shows off several BorderContainer controls. On load it builds a column of side
''' navigation buttons in PropsBorder's collapse panel, a PropertyGrid bound to bc, and a floating
''' BorderForm. The PropertyGrid moves between PropsBorder and the floating form: the properties
''' button shows the popup, and closing or leaving the popup puts the grid back and saves the
''' popup's bounds. Resize events from PropsBorder and BottomBorder switch border lines on or off so
''' that touching edges match. Events raised by bc are logged to EventsText only while the matching
''' "ts" menu item is checked.
''' </summary>
Public Class BorderContainerDemo

    Private SampleSNB1 As BorderContainer.SideNavButton
    Private SampleSNB2 As BorderContainer.SideNavButton
    Private BorderPropsSNB As BorderContainer.SideNavButton
    Private FillerSNB As BorderContainer.SideNavButton
    Private PropertyBag As PropertyGrid
    Private NavigationForm As BorderContainer.BorderForm
    ''' <summary>
    ''' Last bounds of the popup, saved by HidePopupNav; an X and Y of zero means no position yet,
    ''' so ShowPopupNav works out a default one.
    ''' </summary>
    Private NavBounds As Rectangle
    ''' <summary>
    ''' True only while ShowPopupNav runs, so a Deactivate raised while the popup is being shown
    ''' doesn't hide it again.
    ''' </summary>
    Private PoppingUp As Boolean = False


    Private Sub BorderContainerDemo_ClosePressed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ClosePressed
        Me.Close()

    End Sub

    Private Sub BorderContainerDemo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AddSideNavButtons()

        ' Only one grid exists; ShowPopupNav and HidePopupNav move it by changing its Parent, not
        ' by copying it.
        PropertyBag = New PropertyGrid
        With PropertyBag
            .PropertySort = PropertySort.Alphabetical
            .ToolbarVisible = False
            .SelectedObject = Me.bc
            .Dock = DockStyle.Fill
        End With
        Me.PropsBorder.Controls.Add(PropertyBag)

        NavigationForm = New BorderContainer.BorderForm
        With NavigationForm
            .DragOpacity = 0.5
            .StartPosition = FormStartPosition.Manual
            .TopMost = True
            .ShowInTaskbar = False
            .BorderDetails.HeaderDetails.ShowClose = True
            .BorderDetails.HeaderDetails.Text = "BorderForm Demo"
        End With
        ' Both closing and deactivating the popup go through HidePopupNav, so the grid always
        ' returns to PropsBorder.
        AddHandler NavigationForm.ClosePressed, AddressOf HidePopupNav
        AddHandler NavigationForm.Deactivate, AddressOf PopupLostFocus

        'wire up the activation menu items
        Dim ts As ToolStripItem
        For Each ts In Me.bcEvents.BorderDetails.HeaderDetails.ActivationMenu.Items
            ' Compares the first two characters without regard to case, so "tsResized" and
            ' "TSResized" both match; items with other names get no toggle handler.
            If Mid(ts.Name, 1, 2).ToLower = "ts" Then
                AddHandler ts.Click, AddressOf WatchEventsChanged
            End If
        Next

    End Sub

    ''' <summary>
    ''' Turns each wired menu item into an on/off switch; the bc handlers below read these Checked
    ''' values. The sender has to be a ToolStripMenuItem for the cast to work.
    ''' </summary>
    Private Sub WatchEventsChanged(ByVal sender As Object, ByVal e As EventArgs)
        With CType(sender, ToolStripMenuItem)
            .Checked = Not (.Checked)
        End With


    End Sub

    Private Sub PopupLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        'might just be a flicker in the menu selection
        If PoppingUp Then Exit Sub
        HidePopupNav()
    End Sub

    ''' <summary>
    ''' Sets PoppingUp first and clears it last, so that any Deactivate raised while the form is
    ''' shown and focused is ignored.
    ''' </summary>
    Private Sub ShowPopupNav()
        PoppingUp = True
        PropertyBag.Parent = Me.NavigationForm
        PropertyBag.Visible = True

        Dim TopLeft As Point = Me.PointToScreen(Me.PropsBorder.Location)

        ' First showing (or a saved position at the screen origin): the popup goes just to the
        ' right of PropsBorder. For example, PropsBorder at screen (100,200) and 180 wide gives
        ' X=284 and Y=224, with a size of 300x500.
        If (NavBounds.X = 0 And NavBounds.Y = 0) Then
            NavBounds = New Rectangle
            NavBounds.X = TopLeft.X + Me.PropsBorder.Width + 4
            NavBounds.Y = TopLeft.Y + 24
            NavBounds.Width = 300
            NavBounds.Height = 500
        End If
        Me.NavigationForm.Bounds = NavBounds
        Me.NavigationForm.FormBorderStyle = FormBorderStyle.None
        Me.NavigationForm.Visible = True
        Me.NavigationForm.Focus()
        PoppingUp = False

    End Sub

    ''' <summary>
    ''' Also called when PropsBorder collapses, even if the popup isn't showing, in which case the
    ''' form's current bounds are stored anyway.
    ''' </summary>
    Private Sub HidePopupNav()
        'save its position
        NavBounds = Me.NavigationForm.Bounds

        Me.NavigationForm.Visible = False
        PropertyBag.Parent = Me.PropsBorder
    End Sub

    Private Sub AddSideNavButtons()
        ' One font object is shared by all three buttons.
        Dim f As New Font(Me.PropsBorder.Font.FontFamily.Name, Me.PropsBorder.Font.Size)

        ' Each button is brought to the front after it is added. WinForms docks from the back of
        ' the z-order forward, so the buttons stack top to bottom in the order they are added, and
        ' the Fill filler, brought to the front last, gets the space left over.
        Me.BorderPropsSNB = New BorderContainer.SideNavButton
        With Me.BorderPropsSNB
            .Name = "_BorderPropsSNB"
            .AntiAliasText = True
            .Dock = DockStyle.Top
            .Font = f
            .ButtonText = "BorderContainer Properties"
            .Height = 190
            ' The icon indexes 1, 0 and 2 need SideNavIcons to hold at least three images.
            .ButtonIcon = Me.SideNavIcons.Images.Item(1)
        End With

        Me.PropsBorder.CollapsePanel.Controls.Add(Me.BorderPropsSNB)
        Me.BorderPropsSNB.BringToFront()
        AddHandler Me.BorderPropsSNB.SideButtonClicked, AddressOf Me.SideNavClicked


        Me.SampleSNB1 = New BorderContainer.SideNavButton
        With Me.SampleSNB1
            .Name = "_SampleSNB1"
            .AntiAliasText = True
            .Dock = DockStyle.Top
            .Font = f
            .ButtonText = "Sample 1"
            .Height = 100
            .ButtonIcon = Me.SideNavIcons.Images.Item(0)
        End With
        Me.PropsBorder.CollapsePanel.Controls.Add(Me.SampleSNB1)
        Me.SampleSNB1.BringToFront()
        AddHandler Me.SampleSNB1.SideButtonClicked, AddressOf Me.SideNavClicked

        Me.SampleSNB2 = New BorderContainer.SideNavButton
        With Me.SampleSNB2
            .Name = "_SampleSNB2"
            .AntiAliasText = True
            .Dock = DockStyle.Top
            .Font = f
            .ButtonText = "Sample Button 2"
            .Height = 140
            .ButtonIcon = Me.SideNavIcons.Images.Item(2)
        End With
        Me.PropsBorder.CollapsePanel.Controls.Add(Me.SampleSNB2)
        Me.SampleSNB2.BringToFront()
        AddHandler Me.SampleSNB2.SideButtonClicked, AddressOf Me.SideNavClicked

        ' The filler gets no click handler and no name, so SideNavClicked never sees it.
        Me.FillerSNB = New BorderContainer.SideNavButton
        With Me.FillerSNB
            .FillerPanel = True
            .Dock = DockStyle.Fill
        End With

        Me.PropsBorder.CollapsePanel.Controls.Add(Me.FillerSNB)
        Me.FillerSNB.BringToFront()

    End Sub

    ''' <summary>
    ''' Picks the action by the Name given in AddSideNavButtons, so renaming a button there breaks
    ''' the match. The two sample buttons do nothing but repaint.
    ''' </summary>
    Private Sub SideNavClicked(ByVal sender As Object)
        Dim snb As BorderContainer.SideNavButton = CType(sender, BorderContainer.SideNavButton)

        Select Case snb.Name
            Case "_BorderPropsSNB"
                Me.ShowPopupNav()

            Case "_SampleSNB1"

            Case "_SampleSNB2"

        End Select

        ' Repaints the clicked button whichever case ran.
        snb.Refresh()
        Return

    End Sub

    ''' <summary>
    ''' Opening PropsBorder shows the left lines of DemoBorder and BottomBorder and hides
    ''' PropsBorder's inner bottom line; closing does the reverse and also hides the popup so the
    ''' grid goes back inside PropsBorder. Any other ResizeType value changes nothing.
    ''' </summary>
    Private Sub PropsBorder_Resized(ByVal SizeType As BorderContainer.BorderContainer.ResizeType) Handles PropsBorder.Resized
        Select Case SizeType
            Case BorderContainer.BorderContainer.ResizeType.Opened
                With Me.DemoBorder.BorderDetails.BorderLines
                    .InnerPanelShowLeft = True
                    .ShowLeftOutLine = True
                End With
                With Me.BottomBorder.BorderDetails.BorderLines
                    .InnerPanelShowLeft = True
                    .ShowLeftOutLine = True
                End With
                With Me.PropsBorder.BorderDetails.BorderLines
                    .InnerPanelShowBottom = False
                End With

            Case BorderContainer.BorderContainer.ResizeType.Closed
                With Me.DemoBorder.BorderDetails.BorderLines
                    .InnerPanelShowLeft = False
                    .ShowLeftOutLine = False
                End With
                With Me.BottomBorder.BorderDetails.BorderLines
                    .InnerPanelShowLeft = False
                    .ShowLeftOutLine = False
                End With
                With Me.PropsBorder.BorderDetails.BorderLines
                    .InnerPanelShowBottom = True
                End With
                Me.HidePopupNav()
        End Select

    End Sub

    ''' <summary>
    ''' Shows BottomBorder's left outline only while it is opened; other resize types leave it as it
    ''' is.
    ''' </summary>
    Private Sub BottomBorder_Resized(ByVal SizeType As BorderContainer.BorderContainer.ResizeType) Handles BottomBorder.Resized
        Select Case SizeType
            Case BorderContainer.BorderContainer.ResizeType.Opened
                With Me.BottomBorder.BorderDetails.BorderLines
                    .ShowLeftOutLine = True
                End With

            Case BorderContainer.BorderContainer.ResizeType.Closed

                With Me.BottomBorder.BorderDetails.BorderLines
                    .ShowLeftOutLine = False
                End With
        End Select


    End Sub

    ''' <summary>
    ''' Empties the log that the bc handlers below keep appending to.
    ''' </summary>
    Private Sub txClearEvents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txClearEvents.Click
        Me.EventsText.Text = ""
    End Sub

    ''' <summary>
    ''' Each bc handler adds one CRLF-terminated line only while its menu item is checked. The log
    ''' grows until it is cleared, and the event arguments aren't used.
    ''' </summary>
    Private Sub bc_ActivationClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bc.ActivationClicked
        If Me.tsActClick.Checked Then
            Me.EventsText.Text &= "Activation Button Clicked" & vbCrLf
        End If
    End Sub

    Private Sub bc_ActivationMenuClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles bc.ActivationMenuClosed
        If Me.tsActClosed.Checked Then
            Me.EventsText.Text &= "Activation Menu Closed" & vbCrLf
        End If

    End Sub

    Private Sub bc_ActivationMenuOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles bc.ActivationMenuOpened
        If Me.tsActOpened.Checked Then
            Me.EventsText.Text &= "Activation Menu Opened" & vbCrLf
        End If

    End Sub

    Private Sub bc_CloseClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles bc.CloseClicked
        If Me.tsCloseClicked.Checked Then
            Me.EventsText.Text &= "Close Button Clicked" & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' The four change values are ignored; only the event's arrival is logged.
    ''' </summary>
    Private Sub bc_DragResizeComplete(ByVal TopChange As Integer, ByVal LeftChange As Integer, ByVal HeightChange As Integer, ByVal WidthChange As Integer) Handles bc.DragResizeComplete
        If Me.tsDragCompleted.Checked Then
            Me.EventsText.Text &= "Drag Resizing Completed" & vbCrLf
        End If

    End Sub

    Private Sub bc_DragResizing(ByVal NewBounds As System.Drawing.Rectangle) Handles bc.DragResizing
        If Me.tsDragging.Checked Then
            Me.EventsText.Text &= "Drag Resizing" & vbCrLf
        End If

    End Sub

    Private Sub bc_DragResizingBegin() Handles bc.DragResizingBegin
        If Me.tsDragBegin.Checked Then
            Me.EventsText.Text &= "Drag Resizing Begin" & vbCrLf
        End If

    End Sub

    Private Sub bc_HeaderClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles bc.HeaderClick
        If Me.tsHeaderClicked.Checked Then
            Me.EventsText.Text &= "Header Clicked" & vbCrLf
        End If

    End Sub

    Private Sub bc_HeaderDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles bc.HeaderDoubleClick
        If Me.tsHeaderDoubleClicked.Checked Then
            Me.EventsText.Text &= "Header Double Clicked" & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Logs every resize, whatever its ResizeType, while tsResized is checked.
    ''' </summary>
    Private Sub bc_Resized(ByVal SizeType As BorderContainer.BorderContainer.ResizeType) Handles bc.Resized
        If Me.tsResized.Checked Then
            Me.EventsText.Text &= "BorderContainer Resized" & vbCrLf
        End If

    End Sub

End Class
