<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BorderForm
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BorderForm))
        Me._bcClose = New System.Windows.Forms.PictureBox()
        Me._bcActivation = New System.Windows.Forms.PictureBox()
        Me._HeaderButtonIcons = New System.Windows.Forms.ImageList(Me.components)
        Me._bcMin = New System.Windows.Forms.PictureBox()
        Me._bcMax = New System.Windows.Forms.PictureBox()
        CType(Me._bcClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._bcActivation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._bcMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._bcMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_bcClose
        '
        Me._bcClose.ErrorImage = Nothing
        Me._bcClose.InitialImage = Nothing
        Me._bcClose.Location = New System.Drawing.Point(264, 12)
        Me._bcClose.Name = "_bcClose"
        Me._bcClose.Size = New System.Drawing.Size(17, 19)
        Me._bcClose.TabIndex = 1
        Me._bcClose.TabStop = False
        Me._bcClose.Visible = False
        '
        '_bcActivation
        '
        Me._bcActivation.ErrorImage = Nothing
        Me._bcActivation.InitialImage = Nothing
        Me._bcActivation.Location = New System.Drawing.Point(241, 12)
        Me._bcActivation.Name = "_bcActivation"
        Me._bcActivation.Size = New System.Drawing.Size(17, 19)
        Me._bcActivation.TabIndex = 2
        Me._bcActivation.TabStop = False
        Me._bcActivation.Visible = False
        '
        '_HeaderButtonIcons
        '
        Me._HeaderButtonIcons.ImageStream = CType(resources.GetObject("_HeaderButtonIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me._HeaderButtonIcons.TransparentColor = System.Drawing.Color.Transparent
        Me._HeaderButtonIcons.Images.SetKeyName(0, "Up.png")
        Me._HeaderButtonIcons.Images.SetKeyName(1, "Up_Over.png")
        Me._HeaderButtonIcons.Images.SetKeyName(2, "Up_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(3, "Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(4, "Down_Over.png")
        Me._HeaderButtonIcons.Images.SetKeyName(5, "Down_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(6, "Left.png")
        Me._HeaderButtonIcons.Images.SetKeyName(7, "Left_Over.png")
        Me._HeaderButtonIcons.Images.SetKeyName(8, "Left_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(9, "Right.png")
        Me._HeaderButtonIcons.Images.SetKeyName(10, "Right_Over.png")
        Me._HeaderButtonIcons.Images.SetKeyName(11, "Right_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(12, "ACT.png")
        Me._HeaderButtonIcons.Images.SetKeyName(13, "ACT_Over.png")
        Me._HeaderButtonIcons.Images.SetKeyName(14, "ACT_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(15, "Close.png")
        Me._HeaderButtonIcons.Images.SetKeyName(16, "Close_Over.png")
        Me._HeaderButtonIcons.Images.SetKeyName(17, "Close_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(18, "winMax.png")
        Me._HeaderButtonIcons.Images.SetKeyName(19, "winMax_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(20, "winMax_Over.png")
        Me._HeaderButtonIcons.Images.SetKeyName(21, "winMin.png")
        Me._HeaderButtonIcons.Images.SetKeyName(22, "winMin_Over.png")
        Me._HeaderButtonIcons.Images.SetKeyName(23, "winMin_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(24, "winNormal.png")
        Me._HeaderButtonIcons.Images.SetKeyName(25, "winNormal_Down.png")
        Me._HeaderButtonIcons.Images.SetKeyName(26, "winNormal_Over.png")
        '
        '_bcMin
        '
        Me._bcMin.ErrorImage = Nothing
        Me._bcMin.InitialImage = Nothing
        Me._bcMin.Location = New System.Drawing.Point(208, 12)
        Me._bcMin.Name = "_bcMin"
        Me._bcMin.Size = New System.Drawing.Size(17, 19)
        Me._bcMin.TabIndex = 3
        Me._bcMin.TabStop = False
        Me._bcMin.Visible = False
        '
        '_bcMax
        '
        Me._bcMax.ErrorImage = Nothing
        Me._bcMax.InitialImage = Nothing
        Me._bcMax.Location = New System.Drawing.Point(185, 12)
        Me._bcMax.Name = "_bcMax"
        Me._bcMax.Size = New System.Drawing.Size(17, 19)
        Me._bcMax.TabIndex = 4
        Me._bcMax.TabStop = False
        Me._bcMax.Visible = False
        '
        'BorderForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me._bcMax)
        Me.Controls.Add(Me._bcMin)
        Me.Controls.Add(Me._bcClose)
        Me.Controls.Add(Me._bcActivation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BorderForm"
        Me.Text = "BorderForm"
        CType(Me._bcClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._bcActivation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._bcMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._bcMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _bcClose As System.Windows.Forms.PictureBox
    Friend WithEvents _bcActivation As System.Windows.Forms.PictureBox
    Friend WithEvents _HeaderButtonIcons As System.Windows.Forms.ImageList
    Friend WithEvents _bcMin As System.Windows.Forms.PictureBox
    Friend WithEvents _bcMax As System.Windows.Forms.PictureBox
End Class
