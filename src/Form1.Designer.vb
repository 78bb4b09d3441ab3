Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutAVCProToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.UninstallAVCProToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.ListBox4 = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton22 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton
        Me.option4 = New System.Windows.Forms.ToolStripMenuItem
        Me.option1 = New System.Windows.Forms.ToolStripMenuItem
        Me.option2 = New System.Windows.Forms.ToolStripMenuItem
        Me.option2a = New System.Windows.Forms.ToolStripMenuItem
        Me.option2b = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.option2c = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox
        Me.option2d = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox3 = New System.Windows.Forms.ToolStripTextBox
        Me.option3 = New System.Windows.Forms.ToolStripMenuItem
        Me.option3a = New System.Windows.Forms.ToolStripMenuItem
        Me.option3b = New System.Windows.Forms.ToolStripMenuItem
        Me.option3c = New System.Windows.Forms.ToolStripMenuItem
        Me.option3d = New System.Windows.Forms.ToolStripMenuItem
        Me.option3e = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.GPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AVIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FLVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MPGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MP4iPhoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MP4SonyPSPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MP4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MP4WindowsPhoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MOVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WMVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.MP3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WAVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WMAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.GIFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.JPGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.SWFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ListBox5 = New System.Windows.Forms.ListBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.ListBox6 = New System.Windows.Forms.ListBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(624, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFilesToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripMenuItem4})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'AddFilesToolStripMenuItem
        '
        Me.AddFilesToolStripMenuItem.Name = "AddFilesToolStripMenuItem"
        Me.AddFilesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.AddFilesToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.AddFilesToolStripMenuItem.Text = "&Add file(s)..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(153, 6)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.ShortcutKeyDisplayString = "Esc"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem4.Text = "&Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem, Me.ToolStripMenuItem1, Me.SelectAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Enabled = False
        Me.DeleteToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.shell32_240
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.DeleteToolStripMenuItem.Text = "&Delete"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(159, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Enabled = False
        Me.SelectAllToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.shell32_16753
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select &all"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutAVCProToolStripMenuItem, Me.ToolStripSeparator1, Me.UninstallAVCProToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutAVCProToolStripMenuItem
        '
        Me.AboutAVCProToolStripMenuItem.Image = CType(resources.GetObject("AboutAVCProToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutAVCProToolStripMenuItem.Name = "AboutAVCProToolStripMenuItem"
        Me.AboutAVCProToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.AboutAVCProToolStripMenuItem.Text = "&About..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'UninstallAVCProToolStripMenuItem
        '
        Me.UninstallAVCProToolStripMenuItem.Name = "UninstallAVCProToolStripMenuItem"
        Me.UninstallAVCProToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.UninstallAVCProToolStripMenuItem.Text = "Uninstall AVC Pro"
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(455, 172)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(379, 43)
        Me.ListBox2.TabIndex = 5
        Me.ListBox2.TabStop = False
        Me.ListBox2.Visible = False
        '
        'ListBox3
        '
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Location = New System.Drawing.Point(246, 297)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(379, 43)
        Me.ListBox3.TabIndex = 6
        Me.ListBox3.TabStop = False
        Me.ListBox3.Visible = False
        '
        'ListBox4
        '
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.Location = New System.Drawing.Point(459, 270)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(379, 43)
        Me.ListBox4.TabIndex = 5
        Me.ListBox4.TabStop = False
        Me.ListBox4.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(68, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Label1"
        '
        'Timer2
        '
        Me.Timer2.Interval = 2000
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton22, Me.ToolStripButton3, Me.ToolStripDropDownButton2, Me.ToolStripButton2, Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(624, 96)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.AutoToolTip = False
        Me.ToolStripButton1.Enabled = False
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.ToolStripButton1.Size = New System.Drawing.Size(80, 80)
        Me.ToolStripButton1.Text = "Convert"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton22
        '
        Me.ToolStripButton22.AutoSize = False
        Me.ToolStripButton22.AutoToolTip = False
        Me.ToolStripButton22.Enabled = False
        Me.ToolStripButton22.Image = CType(resources.GetObject("ToolStripButton22.Image"), System.Drawing.Image)
        Me.ToolStripButton22.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton22.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton22.Name = "ToolStripButton22"
        Me.ToolStripButton22.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.ToolStripButton22.Size = New System.Drawing.Size(80, 80)
        Me.ToolStripButton22.Text = "Stop"
        Me.ToolStripButton22.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton3.AutoSize = False
        Me.ToolStripButton3.AutoToolTip = False
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.ToolStripButton3.Size = New System.Drawing.Size(80, 80)
        Me.ToolStripButton3.Text = "Output dir"
        Me.ToolStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripDropDownButton2.AutoSize = False
        Me.ToolStripDropDownButton2.AutoToolTip = False
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.option4, Me.option1, Me.option2, Me.option3})
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(80, 80)
        Me.ToolStripDropDownButton2.Text = "Options"
        Me.ToolStripDropDownButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'option4
        '
        Me.option4.Name = "option4"
        Me.option4.Size = New System.Drawing.Size(199, 22)
        Me.option4.Text = "Add image over video..."
        '
        'option1
        '
        Me.option1.Name = "option1"
        Me.option1.Size = New System.Drawing.Size(199, 22)
        Me.option1.Text = "Black && White"
        Me.option1.Visible = False
        '
        'option2
        '
        Me.option2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.option2a, Me.option2b, Me.option2c, Me.option2d})
        Me.option2.Name = "option2"
        Me.option2.Size = New System.Drawing.Size(199, 22)
        Me.option2.Text = "Restrict duration"
        '
        'option2a
        '
        Me.option2a.Name = "option2a"
        Me.option2a.Size = New System.Drawing.Size(146, 22)
        Me.option2a.Text = "No restriction"
        '
        'option2b
        '
        Me.option2b.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1})
        Me.option2b.Name = "option2b"
        Me.option2b.Size = New System.Drawing.Size(146, 22)
        Me.option2b.Text = "Second(s)"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox1.MaxLength = 3
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(40, 16)
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'option2c
        '
        Me.option2c.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox2})
        Me.option2c.Name = "option2c"
        Me.option2c.Size = New System.Drawing.Size(146, 22)
        Me.option2c.Text = "Minute(s)"
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.AutoSize = False
        Me.ToolStripTextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox2.MaxLength = 3
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(40, 16)
        Me.ToolStripTextBox2.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'option2d
        '
        Me.option2d.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox3})
        Me.option2d.Name = "option2d"
        Me.option2d.Size = New System.Drawing.Size(146, 22)
        Me.option2d.Text = "Hour(s)"
        '
        'ToolStripTextBox3
        '
        Me.ToolStripTextBox3.AutoSize = False
        Me.ToolStripTextBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripTextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox3.MaxLength = 3
        Me.ToolStripTextBox3.Name = "ToolStripTextBox3"
        Me.ToolStripTextBox3.Size = New System.Drawing.Size(40, 16)
        Me.ToolStripTextBox3.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'option3
        '
        Me.option3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.option3a, Me.option3b, Me.option3c, Me.option3d, Me.option3e})
        Me.option3.Name = "option3"
        Me.option3.Size = New System.Drawing.Size(199, 22)
        Me.option3.Text = "Transform"
        '
        'option3a
        '
        Me.option3a.Name = "option3a"
        Me.option3a.Size = New System.Drawing.Size(172, 22)
        Me.option3a.Text = "No transformation"
        '
        'option3b
        '
        Me.option3b.Name = "option3b"
        Me.option3b.Size = New System.Drawing.Size(172, 22)
        Me.option3b.Text = "Flip horizontally"
        '
        'option3c
        '
        Me.option3c.Name = "option3c"
        Me.option3c.Size = New System.Drawing.Size(172, 22)
        Me.option3c.Text = "Flip vertically"
        '
        'option3d
        '
        Me.option3d.Name = "option3d"
        Me.option3d.Size = New System.Drawing.Size(172, 22)
        Me.option3d.Text = "Rotate left"
        '
        'option3e
        '
        Me.option3e.Name = "option3e"
        Me.option3e.Size = New System.Drawing.Size(172, 22)
        Me.option3e.Text = "Rotate right"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.AutoToolTip = False
        Me.ToolStripButton2.Enabled = False
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.ToolStripButton2.Size = New System.Drawing.Size(80, 80)
        Me.ToolStripButton2.Text = "Delete"
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripDropDownButton1.AutoSize = False
        Me.ToolStripDropDownButton1.AutoToolTip = False
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GPToolStripMenuItem, Me.AVIToolStripMenuItem, Me.FLVToolStripMenuItem, Me.MPGToolStripMenuItem, Me.MP4iPhoneToolStripMenuItem, Me.MP4SonyPSPToolStripMenuItem, Me.MP4ToolStripMenuItem, Me.MP4WindowsPhoneToolStripMenuItem, Me.MOVToolStripMenuItem, Me.WMVToolStripMenuItem, Me.ToolStripMenuItem3, Me.MP3ToolStripMenuItem, Me.WAVToolStripMenuItem, Me.WMAToolStripMenuItem, Me.ToolStripMenuItem5, Me.GIFToolStripMenuItem, Me.JPGToolStripMenuItem, Me.ToolStripMenuItem6, Me.SWFToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(80, 80)
        Me.ToolStripDropDownButton1.Text = "mp3"
        Me.ToolStripDropDownButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'GPToolStripMenuItem
        '
        Me.GPToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.GPToolStripMenuItem.Name = "GPToolStripMenuItem"
        Me.GPToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.GPToolStripMenuItem.Text = "3gp"
        '
        'AVIToolStripMenuItem
        '
        Me.AVIToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.AVIToolStripMenuItem.Name = "AVIToolStripMenuItem"
        Me.AVIToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.AVIToolStripMenuItem.Text = "avi"
        '
        'FLVToolStripMenuItem
        '
        Me.FLVToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.FLVToolStripMenuItem.Name = "FLVToolStripMenuItem"
        Me.FLVToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.FLVToolStripMenuItem.Text = "flv"
        '
        'MPGToolStripMenuItem
        '
        Me.MPGToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.MPGToolStripMenuItem.Name = "MPGToolStripMenuItem"
        Me.MPGToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.MPGToolStripMenuItem.Text = "mpg"
        '
        'MP4iPhoneToolStripMenuItem
        '
        Me.MP4iPhoneToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.MP4iPhoneToolStripMenuItem.Name = "MP4iPhoneToolStripMenuItem"
        Me.MP4iPhoneToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.MP4iPhoneToolStripMenuItem.Text = "mp4 (iPhone)"
        '
        'MP4SonyPSPToolStripMenuItem
        '
        Me.MP4SonyPSPToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.MP4SonyPSPToolStripMenuItem.Name = "MP4SonyPSPToolStripMenuItem"
        Me.MP4SonyPSPToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.MP4SonyPSPToolStripMenuItem.Text = "mp4 (Sony PSP)"
        '
        'MP4ToolStripMenuItem
        '
        Me.MP4ToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.MP4ToolStripMenuItem.Name = "MP4ToolStripMenuItem"
        Me.MP4ToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.MP4ToolStripMenuItem.Text = "mp4 (Standard)"
        '
        'MP4WindowsPhoneToolStripMenuItem
        '
        Me.MP4WindowsPhoneToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.MP4WindowsPhoneToolStripMenuItem.Name = "MP4WindowsPhoneToolStripMenuItem"
        Me.MP4WindowsPhoneToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.MP4WindowsPhoneToolStripMenuItem.Text = "mp4 (Windows Phone)"
        '
        'MOVToolStripMenuItem
        '
        Me.MOVToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.MOVToolStripMenuItem.Name = "MOVToolStripMenuItem"
        Me.MOVToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.MOVToolStripMenuItem.Text = "mov"
        '
        'WMVToolStripMenuItem
        '
        Me.WMVToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.MOVToolStripMenuItem_Image
        Me.WMVToolStripMenuItem.Name = "WMVToolStripMenuItem"
        Me.WMVToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.WMVToolStripMenuItem.Text = "wmv"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(192, 6)
        '
        'MP3ToolStripMenuItem
        '
        Me.MP3ToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.ToolStripMenuItem5_Image
        Me.MP3ToolStripMenuItem.Name = "MP3ToolStripMenuItem"
        Me.MP3ToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.MP3ToolStripMenuItem.Text = "mp3"
        '
        'WAVToolStripMenuItem
        '
        Me.WAVToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.ToolStripMenuItem5_Image
        Me.WAVToolStripMenuItem.Name = "WAVToolStripMenuItem"
        Me.WAVToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.WAVToolStripMenuItem.Text = "wav"
        '
        'WMAToolStripMenuItem
        '
        Me.WMAToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.ToolStripMenuItem5_Image
        Me.WMAToolStripMenuItem.Name = "WMAToolStripMenuItem"
        Me.WMAToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.WMAToolStripMenuItem.Text = "wma"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(192, 6)
        '
        'GIFToolStripMenuItem
        '
        Me.GIFToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.gif3
        Me.GIFToolStripMenuItem.Name = "GIFToolStripMenuItem"
        Me.GIFToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.GIFToolStripMenuItem.Text = "gif"
        '
        'JPGToolStripMenuItem
        '
        Me.JPGToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.swf2ToolStripMenuItem_Image
        Me.JPGToolStripMenuItem.Name = "JPGToolStripMenuItem"
        Me.JPGToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.JPGToolStripMenuItem.Text = "jpg"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(192, 6)
        '
        'SWFToolStripMenuItem
        '
        Me.SWFToolStripMenuItem.Image = Global.avcpro32.My.Resources.Resources.SWFToolStripMenuItem_Image
        Me.SWFToolStripMenuItem.Name = "SWFToolStripMenuItem"
        Me.SWFToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.SWFToolStripMenuItem.Text = "SWF"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AllowMerge = False
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 419)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(624, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel1.Text = "Ready"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Label2"
        Me.Label2.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'Timer3
        '
        Me.Timer3.Interval = 1000
        '
        'Timer4
        '
        Me.Timer4.Interval = 1000
        '
        'Timer5
        '
        Me.Timer5.Interval = 1000
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(-100, 203)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.TabStop = False
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(446, 373)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(379, 43)
        Me.ListBox1.TabIndex = 14
        Me.ListBox1.Visible = False
        '
        'ListBox5
        '
        Me.ListBox5.FormattingEnabled = True
        Me.ListBox5.Location = New System.Drawing.Point(459, 319)
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.Size = New System.Drawing.Size(379, 30)
        Me.ListBox5.TabIndex = 15
        Me.ListBox5.Visible = False
        '
        'ListView1
        '
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListView1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(0, 120)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(624, 312)
        Me.ListView1.TabIndex = 13
        Me.ListView1.TileSize = New System.Drawing.Size(590, 50)
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'Timer7
        '
        Me.Timer7.Interval = 1000
        '
        'ListBox6
        '
        Me.ListBox6.FormattingEnabled = True
        Me.ListBox6.Location = New System.Drawing.Point(459, 355)
        Me.ListBox6.Name = "ListBox6"
        Me.ListBox6.Size = New System.Drawing.Size(375, 30)
        Me.ListBox6.TabIndex = 16
        Me.ListBox6.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel5.Controls.Add(Me.LinkLabel1)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.PictureBox2)
        Me.Panel5.Controls.Add(Me.PictureBox1)
        Me.Panel5.Location = New System.Drawing.Point(-9, 210)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(642, 69)
        Me.Panel5.TabIndex = 21
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LinkLabel1.Location = New System.Drawing.Point(166, 27)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(53, 15)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Add files"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(624, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "                          or drag your files and drop them into this window."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(115, -30)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(60, 54)
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(204, -13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 54)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer6
        '
        Me.Timer6.Enabled = True
        Me.Timer6.Interval = 1000
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(282, 27)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(132, 36)
        Me.PictureBox4.TabIndex = 22
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(210, 153)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(148, 38)
        Me.PictureBox3.TabIndex = 23
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(195, 43)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(139, 51)
        Me.PictureBox5.TabIndex = 22
        Me.PictureBox5.TabStop = False
        Me.PictureBox5.Visible = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(195, 84)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(139, 47)
        Me.PictureBox6.TabIndex = 22
        Me.PictureBox6.TabStop = False
        Me.PictureBox6.Visible = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(375, 153)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(139, 47)
        Me.PictureBox7.TabIndex = 22
        Me.PictureBox7.TabStop = False
        Me.PictureBox7.Visible = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Yellow
        Me.LinkLabel2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel2.Location = New System.Drawing.Point(422, 0)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(202, 24)
        Me.LinkLabel2.TabIndex = 25
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Purchase AVC Professional"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel2.Visible = False
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(624, 441)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.ListBox3)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ListBox5)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.ListBox6)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(640, 480)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AVC Professional (Trial Edition)"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
