<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BorderContainerDemo
    Inherits BorderContainer.BorderForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BorderContainerDemo))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.DemoBorder = New BorderContainer.BorderContainer
        Me.DemoPanel = New System.Windows.Forms.Panel
        Me.bc = New BorderContainer.BorderContainer
        Me.Label1 = New System.Windows.Forms.Label
        Me.BottomBorder = New BorderContainer.BorderContainer
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.PropsBorder = New BorderContainer.BorderContainer
        Me.bcEvents = New BorderContainer.BorderContainer
        Me.txClearEvents = New System.Windows.Forms.ToolStripMenuItem
        Me.txSep = New System.Windows.Forms.ToolStripSeparator
        Me.tsActClick = New System.Windows.Forms.ToolStripMenuItem
        Me.tsActOpened = New System.Windows.Forms.ToolStripMenuItem
        Me.tsActClosed = New System.Windows.Forms.ToolStripMenuItem
        Me.tsCloseClicked = New System.Windows.Forms.ToolStripMenuItem
        Me.tsDragBegin = New System.Windows.Forms.ToolStripMenuItem
        Me.tsDragging = New System.Windows.Forms.ToolStripMenuItem
        Me.tsDragCompleted = New System.Windows.Forms.ToolStripMenuItem
        Me.tsHeaderClicked = New System.Windows.Forms.ToolStripMenuItem
        Me.tsHeaderDoubleClicked = New System.Windows.Forms.ToolStripMenuItem
        Me.tsResized = New System.Windows.Forms.ToolStripMenuItem
        Me.EventsPanel = New System.Windows.Forms.Panel
        Me.EventsText = New System.Windows.Forms.TextBox
        Me.tsRGB = New System.Windows.Forms.ToolStripMenuItem
        Me.tsHSL = New System.Windows.Forms.ToolStripMenuItem
        Me.SideNavIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.DemoBorder.SuspendLayout()
        Me.DemoPanel.SuspendLayout()
        Me.bc.SuspendLayout()
        Me.BottomBorder.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PropsBorder.SuspendLayout()
        Me.bcEvents.SuspendLayout()
        Me.EventsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.PropsBorder)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(4, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(739, 427)
        Me.Panel1.TabIndex = 51
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DemoBorder)
        Me.Panel2.Controls.Add(Me.BottomBorder)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(320, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(419, 427)
        Me.Panel2.TabIndex = 88
        '
        'DemoBorder
        '
        Me.DemoBorder.AccessibleDescription = Nothing
        Me.DemoBorder.AccessibleName = Nothing
        Me.DemoBorder.AccessibleRole = System.Windows.Forms.AccessibleRole.Default
        Me.DemoBorder.AllowResize = True
        Me.DemoBorder.AutoScroll = False
        Me.DemoBorder.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.DemoBorder.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.DemoBorder.AutoSize = False
        Me.DemoBorder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.DemoBorder.BackColor = System.Drawing.Color.White
        Me.DemoBorder.BorderDetails.bgGradientMode = BorderContainer.BorderDetailClass.GradientModeType.ForwardDiagonal
        Me.DemoBorder.BorderDetails.bgGradientPercentage = 75.0!
        Me.DemoBorder.BorderDetails.BorderLines.InnerPanelShowAll = False
        Me.DemoBorder.BorderDetails.BorderLines.InnerPanelShowBottom = False
        Me.DemoBorder.BorderDetails.BorderLines.InnerPanelShowLeft = False
        Me.DemoBorder.BorderDetails.BorderLines.ShowAllOutlines = False
        Me.DemoBorder.BorderDetails.BorderLines.ShowBottomOutLine = False
        Me.DemoBorder.BorderDetails.BorderLines.ShowLeftOutLine = False
        Me.DemoBorder.BorderDetails.HeaderDetails.ActivationMenu.Name = ""
        Me.DemoBorder.BorderDetails.HeaderDetails.ActivationMenu.Size = New System.Drawing.Size(61, 4)
        Me.DemoBorder.BorderDetails.HeaderDetails.AntiAliasText = True
        Me.DemoBorder.BorderDetails.HeaderDetails.bgColorBegin = "227,239,255"
        Me.DemoBorder.BorderDetails.HeaderDetails.bgColorCenter = "201,224,255"
        Me.DemoBorder.BorderDetails.HeaderDetails.bgColorEnd = "137, 177, 231"
        Me.DemoBorder.BorderDetails.HeaderDetails.bgGradientPercentage = 0.15!
        Me.DemoBorder.BorderDetails.HeaderDetails.ButtonOffset = 1
        Me.DemoBorder.BorderDetails.HeaderDetails.ForegroundColor = "21, 66, 139"
        Me.DemoBorder.BorderDetails.HeaderDetails.HeaderHeight = 24
        Me.DemoBorder.BorderDetails.HeaderDetails.ShowActivationMenu = True
        Me.DemoBorder.BorderDetails.HeaderDetails.ShowClose = True
        Me.DemoBorder.BorderDetails.HeaderDetails.Text = "Border Container Demo"
        Me.DemoBorder.CollapsePanel.Location = New System.Drawing.Point(0, 0)
        Me.DemoBorder.CollapsePanel.Name = ""
        Me.DemoBorder.CollapsePanel.Size = New System.Drawing.Size(200, 333)
        Me.DemoBorder.CollapsePanel.TabIndex = 1
        Me.DemoBorder.CollapsePanel.Visible = False
        Me.DemoBorder.Controls.Add(Me.DemoPanel)
        Me.DemoBorder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DemoBorder.HeaderImage = Nothing
        Me.DemoBorder.Location = New System.Drawing.Point(0, 0)
        Me.DemoBorder.Name = "DemoBorder"
        Me.DemoBorder.OpenRectangle = New System.Drawing.Rectangle(0, 0, 419, 306)
        Me.DemoBorder.Size = New System.Drawing.Size(419, 306)
        Me.DemoBorder.TabIndex = 79
        Me.DemoBorder.UseWaitCursor = False
        '
        'DemoPanel
        '
        Me.DemoPanel.AutoScroll = True
        Me.DemoPanel.Controls.Add(Me.bc)
        Me.DemoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DemoPanel.Location = New System.Drawing.Point(1, 25)
        Me.DemoPanel.Name = "DemoPanel"
        Me.DemoPanel.Size = New System.Drawing.Size(413, 280)
        Me.DemoPanel.TabIndex = 6
        '
        'bc
        '
        Me.bc.AccessibleDescription = Nothing
        Me.bc.AccessibleName = Nothing
        Me.bc.AccessibleRole = System.Windows.Forms.AccessibleRole.Default
        Me.bc.AllowResize = True
        Me.bc.AutoScroll = False
        Me.bc.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.bc.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.bc.AutoSize = False
        Me.bc.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.bc.BackColor = System.Drawing.Color.White
        Me.bc.BorderDetails.bgColorCenter = "205, 214, 231"
        Me.bc.BorderDetails.bgGradientMode = BorderContainer.BorderDetailClass.GradientModeType.ForwardDiagonal
        Me.bc.BorderDetails.bgGradientPercentage = 75.0!
        Me.bc.BorderDetails.HeaderDetails.ActivationMenu.Name = ""
        Me.bc.BorderDetails.HeaderDetails.bgColorBegin = "227,239,255"
        Me.bc.BorderDetails.HeaderDetails.bgColorCenter = "201,224,255"
        Me.bc.BorderDetails.HeaderDetails.bgColorEnd = "175,210,255"
        Me.bc.BorderDetails.HeaderDetails.bgGradientPercentage = 0.15!
        Me.bc.BorderDetails.HeaderDetails.ButtonOffset = 1
        Me.bc.BorderDetails.HeaderDetails.HeaderHeight = 24
        Me.bc.BorderDetails.HeaderDetails.ShowActivationMenu = True
        Me.bc.BorderDetails.HeaderDetails.ShowClose = True
        Me.bc.BorderDetails.HeaderDetails.ShowCollapse = True
        Me.bc.BorderDetails.HeaderDetails.Text = Nothing
        Me.bc.CollapsePanel.Location = New System.Drawing.Point(0, 0)
        Me.bc.CollapsePanel.Name = ""
        Me.bc.CollapsePanel.TabIndex = 1
        Me.bc.CollapsePanel.Visible = False
        Me.bc.Controls.Add(Me.Label1)
        Me.bc.HeaderImage = Nothing
        Me.bc.Location = New System.Drawing.Point(33, 34)
        Me.bc.Name = "bc"
        Me.bc.OpenRectangle = New System.Drawing.Rectangle(33, 34, 347, 214)
        Me.bc.Padding = New System.Windows.Forms.Padding(5)
        Me.bc.Size = New System.Drawing.Size(347, 214)
        Me.bc.TabIndex = 0
        Me.bc.UseWaitCursor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(327, 174)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'BottomBorder
        '
        Me.BottomBorder.AccessibleDescription = Nothing
        Me.BottomBorder.AccessibleName = Nothing
        Me.BottomBorder.AccessibleRole = System.Windows.Forms.AccessibleRole.Default
        Me.BottomBorder.AllowResize = True
        Me.BottomBorder.AutoScroll = False
        Me.BottomBorder.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.BottomBorder.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.BottomBorder.AutoSize = False
        Me.BottomBorder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.BottomBorder.BackColor = System.Drawing.Color.White
        Me.BottomBorder.BorderDetails.bgGradientMode = BorderContainer.BorderDetailClass.GradientModeType.ForwardDiagonal
        Me.BottomBorder.BorderDetails.bgGradientPercentage = 75.0!
        Me.BottomBorder.BorderDetails.BorderLines.InnerPanelShowAll = False
        Me.BottomBorder.BorderDetails.BorderLines.InnerPanelShowLeft = False
        Me.BottomBorder.BorderDetails.BorderLines.ShowAllOutlines = False
        Me.BottomBorder.BorderDetails.BorderLines.ShowLeftOutLine = False
        Me.BottomBorder.BorderDetails.BorderLines.ShowTopOutLine = False
        Me.BottomBorder.BorderDetails.HeaderDetails.ActivationMenu.Name = ""
        Me.BottomBorder.BorderDetails.HeaderDetails.bgColorBegin = "227,239,255"
        Me.BottomBorder.BorderDetails.HeaderDetails.bgColorCenter = "201,224,255"
        Me.BottomBorder.BorderDetails.HeaderDetails.bgColorEnd = "137, 177, 231"
        Me.BottomBorder.BorderDetails.HeaderDetails.bgGradientMode = BorderContainer.HeaderDetailClass.GradientModeType.None
        Me.BottomBorder.BorderDetails.HeaderDetails.bgGradientPercentage = 0.15!
        Me.BottomBorder.BorderDetails.HeaderDetails.ButtonOffset = 1
        Me.BottomBorder.BorderDetails.HeaderDetails.HeaderHeight = 24
        Me.BottomBorder.BorderDetails.HeaderDetails.ShowCollapse = True
        Me.BottomBorder.BorderDetails.HeaderDetails.ShowCollapsePanel = True
        Me.BottomBorder.BorderDetails.HeaderDetails.Text = "GradientMode set to 'None'"
        Me.BottomBorder.BorderDetails.HeaderDetails.TextAlignment = BorderContainer.HeaderDetailClass.HeaderAlignmentType.Left
        Me.BottomBorder.CollapsePanel.BackColor = System.Drawing.SystemColors.Control
        Me.BottomBorder.CollapsePanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomBorder.CollapsePanel.Name = ""
        Me.BottomBorder.CollapsePanel.Size = New System.Drawing.Size(456, 24)
        Me.BottomBorder.CollapsePanel.TabIndex = 1
        Me.BottomBorder.CollapsePanel.Visible = False
        Me.BottomBorder.Controls.Add(Me.Panel3)
        Me.BottomBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomBorder.HeaderImage = Nothing
        Me.BottomBorder.Location = New System.Drawing.Point(0, 306)
        Me.BottomBorder.Name = "BottomBorder"
        Me.BottomBorder.OpenRectangle = New System.Drawing.Rectangle(0, 306, 419, 121)
        Me.BottomBorder.Size = New System.Drawing.Size(419, 121)
        Me.BottomBorder.TabIndex = 80
        Me.BottomBorder.UseWaitCursor = False
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.InfoLabel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(1, 25)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(413, 91)
        Me.Panel3.TabIndex = 4
        '
        'InfoLabel
        '
        Me.InfoLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.Location = New System.Drawing.Point(0, 0)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(397, 298)
        Me.InfoLabel.TabIndex = 3
        Me.InfoLabel.Text = resources.GetString("InfoLabel.Text")
        '
        'PropsBorder
        '
        Me.PropsBorder.AccessibleDescription = Nothing
        Me.PropsBorder.AccessibleName = Nothing
        Me.PropsBorder.AccessibleRole = System.Windows.Forms.AccessibleRole.Default
        Me.PropsBorder.AllowResize = True
        Me.PropsBorder.AutoScroll = False
        Me.PropsBorder.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PropsBorder.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PropsBorder.AutoSize = False
        Me.PropsBorder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.PropsBorder.BackColor = System.Drawing.Color.White
        Me.PropsBorder.BorderDetails.bgGradientMode = BorderContainer.BorderDetailClass.GradientModeType.None
        Me.PropsBorder.BorderDetails.bgGradientPercentage = 75.0!
        Me.PropsBorder.BorderDetails.BorderLines.ShowAllOutlines = False
        Me.PropsBorder.BorderDetails.BorderLines.ShowRightOutLine = False
        Me.PropsBorder.BorderDetails.HeaderDetails.ActivationMenu.Name = ""
        Me.PropsBorder.BorderDetails.HeaderDetails.bgColorBegin = "227,239,255"
        Me.PropsBorder.BorderDetails.HeaderDetails.bgColorCenter = "201,224,255"
        Me.PropsBorder.BorderDetails.HeaderDetails.bgColorEnd = "137, 177, 231"
        Me.PropsBorder.BorderDetails.HeaderDetails.bgGradientPercentage = 0.15!
        Me.PropsBorder.BorderDetails.HeaderDetails.ButtonOffset = 1
        Me.PropsBorder.BorderDetails.HeaderDetails.HeaderHeight = 24
        Me.PropsBorder.BorderDetails.HeaderDetails.ShowCollapse = True
        Me.PropsBorder.BorderDetails.HeaderDetails.ShowCollapsePanel = True
        Me.PropsBorder.BorderDetails.HeaderDetails.Text = "Properties (collapse me!)"
        Me.PropsBorder.CollapsePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PropsBorder.CollapsePanel.Location = New System.Drawing.Point(0, 0)
        Me.PropsBorder.CollapsePanel.Name = ""
        Me.PropsBorder.CollapsePanel.Size = New System.Drawing.Size(200, 443)
        Me.PropsBorder.CollapsePanel.TabIndex = 1
        Me.PropsBorder.CollapsePanel.Visible = False
        Me.PropsBorder.Controls.Add(Me.bcEvents)
        Me.PropsBorder.Dock = System.Windows.Forms.DockStyle.Left
        Me.PropsBorder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PropsBorder.HeaderImage = Nothing
        Me.PropsBorder.Location = New System.Drawing.Point(0, 0)
        Me.PropsBorder.Name = "PropsBorder"
        Me.PropsBorder.OpenRectangle = New System.Drawing.Rectangle(0, 0, 320, 427)
        Me.PropsBorder.Size = New System.Drawing.Size(320, 427)
        Me.PropsBorder.TabIndex = 74
        Me.PropsBorder.UseWaitCursor = False
        '
        'bcEvents
        '
        Me.bcEvents.AccessibleDescription = Nothing
        Me.bcEvents.AccessibleName = Nothing
        Me.bcEvents.AccessibleRole = System.Windows.Forms.AccessibleRole.Default
        Me.bcEvents.AllowResize = True
        Me.bcEvents.AutoCollapse = False
        Me.bcEvents.AutoScroll = False
        Me.bcEvents.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.bcEvents.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.bcEvents.AutoSize = False
        Me.bcEvents.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.bcEvents.BackColor = System.Drawing.Color.White
        Me.bcEvents.BorderDetails.bgGradientMode = BorderContainer.BorderDetailClass.GradientModeType.ForwardDiagonal
        Me.bcEvents.BorderDetails.bgGradientPercentage = 75.0!
        Me.bcEvents.BorderDetails.BorderLines.ShowAllOutlines = False
        Me.bcEvents.BorderDetails.BorderLines.ShowBottomOutLine = False
        Me.bcEvents.BorderDetails.BorderLines.ShowLeftOutLine = False
        Me.bcEvents.BorderDetails.BorderLines.ShowRightOutLine = False
        Me.bcEvents.BorderDetails.HeaderDetails.ActivationMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txClearEvents, Me.txSep, Me.tsActClick, Me.tsActOpened, Me.tsActClosed, Me.tsCloseClicked, Me.tsDragBegin, Me.tsDragging, Me.tsDragCompleted, Me.tsHeaderClicked, Me.tsHeaderDoubleClicked, Me.tsResized})
        Me.bcEvents.BorderDetails.HeaderDetails.ActivationMenu.Name = ""
        Me.bcEvents.BorderDetails.HeaderDetails.ActivationMenu.Size = New System.Drawing.Size(234, 252)
        Me.bcEvents.BorderDetails.HeaderDetails.bgColorBegin = "227,239,255"
        Me.bcEvents.BorderDetails.HeaderDetails.bgColorCenter = "201,224,255"
        Me.bcEvents.BorderDetails.HeaderDetails.bgColorEnd = "137, 177, 231"
        Me.bcEvents.BorderDetails.HeaderDetails.bgGradientPercentage = 0.15!
        Me.bcEvents.BorderDetails.HeaderDetails.HeaderHeight = 24
        Me.bcEvents.BorderDetails.HeaderDetails.ShowActivationMenu = True
        Me.bcEvents.BorderDetails.HeaderDetails.ShowCollapse = True
        Me.bcEvents.BorderDetails.HeaderDetails.Text = "Open the Activation Menu to change event tracking"
        Me.bcEvents.BorderDetails.InnerBorderWidth = 0
        Me.bcEvents.CollapsePanel.Location = New System.Drawing.Point(0, 0)
        Me.bcEvents.CollapsePanel.Name = ""
        Me.bcEvents.CollapsePanel.TabIndex = 1
        Me.bcEvents.CollapsePanel.Visible = False
        Me.bcEvents.Controls.Add(Me.EventsPanel)
        Me.bcEvents.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bcEvents.HeaderImage = Nothing
        Me.bcEvents.Location = New System.Drawing.Point(5, 306)
        Me.bcEvents.Name = "bcEvents"
        Me.bcEvents.OpenRectangle = New System.Drawing.Rectangle(5, 306, 311, 116)
        Me.bcEvents.Size = New System.Drawing.Size(311, 116)
        Me.bcEvents.TabIndex = 3
        Me.bcEvents.UseWaitCursor = False
        '
        'txClearEvents
        '
        Me.txClearEvents.Name = "txClearEvents"
        Me.txClearEvents.Size = New System.Drawing.Size(233, 22)
        Me.txClearEvents.Text = "Clear Event Tracks"
        '
        'txSep
        '
        Me.txSep.Name = "txSep"
        Me.txSep.Size = New System.Drawing.Size(230, 6)
        '
        'tsActClick
        '
        Me.tsActClick.Checked = True
        Me.tsActClick.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsActClick.Name = "tsActClick"
        Me.tsActClick.Size = New System.Drawing.Size(233, 22)
        Me.tsActClick.Text = "Track Activation Button Clicked"
        '
        'tsActOpened
        '
        Me.tsActOpened.Checked = True
        Me.tsActOpened.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsActOpened.Name = "tsActOpened"
        Me.tsActOpened.Size = New System.Drawing.Size(233, 22)
        Me.tsActOpened.Text = "Track Activation Menu Opened"
        '
        'tsActClosed
        '
        Me.tsActClosed.Checked = True
        Me.tsActClosed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsActClosed.Name = "tsActClosed"
        Me.tsActClosed.Size = New System.Drawing.Size(233, 22)
        Me.tsActClosed.Text = "Track Activation Menu Closed"
        '
        'tsCloseClicked
        '
        Me.tsCloseClicked.Checked = True
        Me.tsCloseClicked.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsCloseClicked.Name = "tsCloseClicked"
        Me.tsCloseClicked.Size = New System.Drawing.Size(233, 22)
        Me.tsCloseClicked.Text = "Track Close Button Clicked"
        '
        'tsDragBegin
        '
        Me.tsDragBegin.Checked = True
        Me.tsDragBegin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsDragBegin.Name = "tsDragBegin"
        Me.tsDragBegin.Size = New System.Drawing.Size(233, 22)
        Me.tsDragBegin.Text = "Track Drag Begin Event"
        '
        'tsDragging
        '
        Me.tsDragging.Name = "tsDragging"
        Me.tsDragging.Size = New System.Drawing.Size(233, 22)
        Me.tsDragging.Text = "Track Dragging Event"
        '
        'tsDragCompleted
        '
        Me.tsDragCompleted.Checked = True
        Me.tsDragCompleted.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsDragCompleted.Name = "tsDragCompleted"
        Me.tsDragCompleted.Size = New System.Drawing.Size(233, 22)
        Me.tsDragCompleted.Text = "Track Drag Completed"
        '
        'tsHeaderClicked
        '
        Me.tsHeaderClicked.Checked = True
        Me.tsHeaderClicked.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsHeaderClicked.Name = "tsHeaderClicked"
        Me.tsHeaderClicked.Size = New System.Drawing.Size(233, 22)
        Me.tsHeaderClicked.Text = "Track Header Clicked"
        '
        'tsHeaderDoubleClicked
        '
        Me.tsHeaderDoubleClicked.Checked = True
        Me.tsHeaderDoubleClicked.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsHeaderDoubleClicked.Name = "tsHeaderDoubleClicked"
        Me.tsHeaderDoubleClicked.Size = New System.Drawing.Size(233, 22)
        Me.tsHeaderDoubleClicked.Text = "Track Header Double-Clicked"
        '
        'tsResized
        '
        Me.tsResized.Checked = True
        Me.tsResized.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsResized.Name = "tsResized"
        Me.tsResized.Size = New System.Drawing.Size(233, 22)
        Me.tsResized.Text = "Track Resized"
        '
        'EventsPanel
        '
        Me.EventsPanel.Controls.Add(Me.EventsText)
        Me.EventsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EventsPanel.Location = New System.Drawing.Point(0, 25)
        Me.EventsPanel.Name = "EventsPanel"
        Me.EventsPanel.Size = New System.Drawing.Size(311, 91)
        Me.EventsPanel.TabIndex = 2
        '
        'EventsText
        '
        Me.EventsText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EventsText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EventsText.Location = New System.Drawing.Point(0, 0)
        Me.EventsText.Multiline = True
        Me.EventsText.Name = "EventsText"
        Me.EventsText.ReadOnly = True
        Me.EventsText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.EventsText.Size = New System.Drawing.Size(311, 91)
        Me.EventsText.TabIndex = 0
        '
        'tsRGB
        '
        Me.tsRGB.Checked = True
        Me.tsRGB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsRGB.Name = "tsRGB"
        Me.tsRGB.Size = New System.Drawing.Size(134, 22)
        Me.tsRGB.Text = "Show RGB"
        '
        'tsHSL
        '
        Me.tsHSL.Name = "tsHSL"
        Me.tsHSL.Size = New System.Drawing.Size(134, 22)
        Me.tsHSL.Text = "Show HSL"
        '
        'SideNavIcons
        '
        Me.SideNavIcons.ImageStream = CType(resources.GetObject("SideNavIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SideNavIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.SideNavIcons.Images.SetKeyName(0, "InBox.png")
        Me.SideNavIcons.Images.SetKeyName(1, "PropsIcon.png")
        Me.SideNavIcons.Images.SetKeyName(2, "Delete_Mail.gif")
        '
        'BorderContainerDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderDetails.bgGradientMode = BorderContainer.bfBorderDetClass.GradientModeType.None
        Me.BorderDetails.bgGradientPercentage = 75.0!
        Me.BorderDetails.BorderLines.InnerBorder = False
        Me.BorderDetails.HeaderDetails.ActivationMenu.Name = ""
        Me.BorderDetails.HeaderDetails.AntiAliasText = True
        Me.BorderDetails.HeaderDetails.bgColorBegin = "245, 231, 245"
        Me.BorderDetails.HeaderDetails.bgColorCenter = "184, 129, 188"
        Me.BorderDetails.HeaderDetails.bgColorEnd = "215, 191, 217"
        Me.BorderDetails.HeaderDetails.bgGradientPercentage = 15.0!
        Me.BorderDetails.HeaderDetails.ButtonOffset = 1
        Me.BorderDetails.HeaderDetails.ForegroundColor = "0, 0, 0"
        Me.BorderDetails.HeaderDetails.HeaderHeight = 24
        Me.BorderDetails.HeaderDetails.ShowClose = True
        Me.BorderDetails.HeaderDetails.ShowMax = True
        Me.BorderDetails.HeaderDetails.ShowMin = True
        Me.BorderDetails.HeaderDetails.Text = "This is a BorderForm - a WinForm version of the BorderContainer"
        Me.ClientSize = New System.Drawing.Size(747, 455)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderImage = CType(resources.GetObject("$this.HeaderImage"), System.Drawing.Image)
        Me.Name = "BorderContainerDemo"
        Me.OpenRectangle = New System.Drawing.Rectangle(15, 15, 747, 455)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "This is a BorderForm - a WinForm version of the BorderContainer"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.DemoBorder.ResumeLayout(False)
        Me.DemoBorder.PerformLayout()
        Me.DemoPanel.ResumeLayout(False)
        Me.bc.ResumeLayout(False)
        Me.bc.PerformLayout()
        Me.BottomBorder.ResumeLayout(False)
        Me.BottomBorder.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.PropsBorder.ResumeLayout(False)
        Me.PropsBorder.PerformLayout()
        Me.bcEvents.ResumeLayout(False)
        Me.bcEvents.PerformLayout()
        Me.EventsPanel.ResumeLayout(False)
        Me.EventsPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DemoBorder As BorderContainer.BorderContainer
    Friend WithEvents PropsBorder As BorderContainer.BorderContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BottomBorder As BorderContainer.BorderContainer
    Friend WithEvents SideNavIcons As System.Windows.Forms.ImageList
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents bcEvents As BorderContainer.BorderContainer
    Friend WithEvents EventsPanel As System.Windows.Forms.Panel
    Friend WithEvents EventsText As System.Windows.Forms.TextBox
    Friend WithEvents tsActClick As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsActOpened As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsActClosed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsCloseClicked As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDragBegin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDragging As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDragCompleted As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsHeaderClicked As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsHeaderDoubleClicked As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsResized As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txClearEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DemoPanel As System.Windows.Forms.Panel
    Friend WithEvents tsRGB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsHSL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents bc As BorderContainer.BorderContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
