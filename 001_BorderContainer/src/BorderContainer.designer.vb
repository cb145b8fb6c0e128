<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BorderContainer
    Inherits System.Windows.Forms.Panel

    'UserControl set setzt den Komponentenstatus außer Kraft.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BorderContainer))
        Me._bcClose = New System.Windows.Forms.PictureBox
        Me._bcCollapse = New System.Windows.Forms.PictureBox
        Me._HeaderButtonIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.hatch = New System.Windows.Forms.PictureBox
        Me._bcActivation = New System.Windows.Forms.PictureBox
        CType(Me._bcClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._bcCollapse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._bcActivation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_bcClose
        '
        Me._bcClose.ErrorImage = Nothing
        Me._bcClose.InitialImage = Nothing
        Me._bcClose.Location = New System.Drawing.Point(0, 0)
        Me._bcClose.Name = "_bcClose"
        Me._bcClose.Size = New System.Drawing.Size(17, 19)
        Me._bcClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._bcClose.TabIndex = 0
        Me._bcClose.TabStop = False
        Me._bcClose.Visible = False
        '
        '_bcCollapse
        '
        Me._bcCollapse.ErrorImage = Nothing
        Me._bcCollapse.InitialImage = Nothing
        Me._bcCollapse.Location = New System.Drawing.Point(0, 0)
        Me._bcCollapse.Name = "_bcCollapse"
        Me._bcCollapse.Size = New System.Drawing.Size(17, 19)
        Me._bcCollapse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._bcCollapse.TabIndex = 0
        Me._bcCollapse.TabStop = False
        Me._bcCollapse.Visible = False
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
        '
        'hatch
        '
        Me.hatch.ErrorImage = Nothing
        Me.hatch.Image = CType(resources.GetObject("hatch.Image"), System.Drawing.Image)
        Me.hatch.InitialImage = Nothing
        Me.hatch.Location = New System.Drawing.Point(0, 0)
        Me.hatch.Name = "hatch"
        Me.hatch.Size = New System.Drawing.Size(100, 50)
        Me.hatch.TabIndex = 0
        Me.hatch.TabStop = False
        '
        '_bcActivation
        '
        Me._bcActivation.ErrorImage = Nothing
        Me._bcActivation.InitialImage = Nothing
        Me._bcActivation.Location = New System.Drawing.Point(0, 0)
        Me._bcActivation.Name = "_bcActivation"
        Me._bcActivation.Size = New System.Drawing.Size(17, 19)
        Me._bcActivation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._bcActivation.TabIndex = 0
        Me._bcActivation.TabStop = False
        Me._bcActivation.Visible = False
        '
        'BorderContainer
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Size = New System.Drawing.Size(337, 189)
        CType(Me._bcClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._bcCollapse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._bcActivation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _bcClose As System.Windows.Forms.PictureBox
    Friend WithEvents _bcCollapse As System.Windows.Forms.PictureBox
    Friend WithEvents _HeaderButtonIcons As System.Windows.Forms.ImageList
    Friend WithEvents hatch As System.Windows.Forms.PictureBox
    Friend WithEvents _bcActivation As System.Windows.Forms.PictureBox

End Class
