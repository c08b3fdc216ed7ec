<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Styler
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Recycle Bin Empty")
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Recycle Bin Full")
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Desktop")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Shared")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Shortcut arrow")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Programs Group")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Folder ( Closed  )")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Folder ( open )")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Unknown file type")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Application")
        Me.ILsmall = New System.Windows.Forms.ImageList(Me.components)
        Me.TBbg = New System.Windows.Forms.TextBox()
        Me.Butbgsl = New System.Windows.Forms.Button()
        Me.Butopen = New System.Windows.Forms.Button()
        Me.Buticonsl = New System.Windows.Forms.Button()
        Me.TBicon = New System.Windows.Forms.TextBox()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.TC1 = New System.Windows.Forms.TabControl()
        Me.TPfolder = New System.Windows.Forms.TabPage()
        Me.ET = New ExpTreeLib.ExpTree()
        Me.Buthelp = New System.Windows.Forms.Button()
        Me.GBcolor = New System.Windows.Forms.GroupBox()
        Me.PBcolor = New System.Windows.Forms.PictureBox()
        Me.Butchangecolor = New System.Windows.Forms.Button()
        Me.GBbg = New System.Windows.Forms.GroupBox()
        Me.PB = New System.Windows.Forms.PictureBox()
        Me.GBtip = New System.Windows.Forms.GroupBox()
        Me.TBtip = New System.Windows.Forms.TextBox()
        Me.GBicon = New System.Windows.Forms.GroupBox()
        Me.PBicon = New System.Windows.Forms.PictureBox()
        Me.Butdel = New System.Windows.Forms.Button()
        Me.Butsave = New System.Windows.Forms.Button()
        Me.TPsystem = New System.Windows.Forms.TabPage()
        Me.Psysname = New System.Windows.Forms.Panel()
        Me.Butsysnamert = New System.Windows.Forms.Button()
        Me.Lbsysname = New System.Windows.Forms.Label()
        Me.Butsysnameok = New System.Windows.Forms.Button()
        Me.TBsysname = New System.Windows.Forms.TextBox()
        Me.LLbrbic = New System.Windows.Forms.LinkLabel()
        Me.LLbreseticon = New System.Windows.Forms.LinkLabel()
        Me.Butsysiconok = New System.Windows.Forms.Button()
        Me.Butsysiconsl = New System.Windows.Forms.Button()
        Me.TBsysicon = New System.Windows.Forms.TextBox()
        Me.Lbsysicon = New System.Windows.Forms.Label()
        Me.TC2 = New System.Windows.Forms.TabControl()
        Me.TPsystem1 = New System.Windows.Forms.TabPage()
        Me.LV1 = New System.Windows.Forms.ListView()
        Me.ILlarge = New System.Windows.Forms.ImageList(Me.components)
        Me.TPsystem2 = New System.Windows.Forms.TabPage()
        Me.LV3 = New System.Windows.Forms.ListView()
        Me.LV2 = New System.Windows.Forms.ListView()
        Me.TPshell = New System.Windows.Forms.TabPage()
        Me.Butshellok = New System.Windows.Forms.Button()
        Me.Butshellsl = New System.Windows.Forms.Button()
        Me.TBshell2 = New System.Windows.Forms.TextBox()
        Me.TBshell1 = New System.Windows.Forms.TextBox()
        Me.Lbshell3 = New System.Windows.Forms.Label()
        Me.Lbshell2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LVshell2 = New System.Windows.Forms.ListView()
        Me.ILshell1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LVshell1 = New System.Windows.Forms.ListView()
        Me.Lbshell1 = New System.Windows.Forms.Label()
        Me.ClD = New System.Windows.Forms.ColorDialog()
        Me.ILshell2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Butshelldel = New System.Windows.Forms.Button()
        Me.LLbshelldf = New System.Windows.Forms.LinkLabel()
        Me.TC1.SuspendLayout()
        Me.TPfolder.SuspendLayout()
        Me.GBcolor.SuspendLayout()
        CType(Me.PBcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBbg.SuspendLayout()
        CType(Me.PB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBtip.SuspendLayout()
        Me.GBicon.SuspendLayout()
        CType(Me.PBicon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TPsystem.SuspendLayout()
        Me.Psysname.SuspendLayout()
        Me.TC2.SuspendLayout()
        Me.TPsystem1.SuspendLayout()
        Me.TPsystem2.SuspendLayout()
        Me.TPshell.SuspendLayout()
        Me.SuspendLayout()
        '
        'ILsmall
        '
        Me.ILsmall.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ILsmall.ImageSize = New System.Drawing.Size(16, 16)
        Me.ILsmall.TransparentColor = System.Drawing.Color.Transparent
        '
        'TBbg
        '
        Me.TBbg.BackColor = System.Drawing.SystemColors.Window
        Me.TBbg.Location = New System.Drawing.Point(20, 19)
        Me.TBbg.Name = "TBbg"
        Me.TBbg.Size = New System.Drawing.Size(300, 20)
        Me.TBbg.TabIndex = 7
        '
        'Butbgsl
        '
        Me.Butbgsl.Location = New System.Drawing.Point(326, 17)
        Me.Butbgsl.Name = "Butbgsl"
        Me.Butbgsl.Size = New System.Drawing.Size(75, 23)
        Me.Butbgsl.TabIndex = 8
        Me.Butbgsl.Text = "Duyệt"
        Me.Butbgsl.UseVisualStyleBackColor = True
        '
        'Butopen
        '
        Me.Butopen.Location = New System.Drawing.Point(70, 418)
        Me.Butopen.Name = "Butopen"
        Me.Butopen.Size = New System.Drawing.Size(75, 23)
        Me.Butopen.TabIndex = 10
        Me.Butopen.Text = "Duyệt"
        Me.Butopen.UseVisualStyleBackColor = True
        '
        'Buticonsl
        '
        Me.Buticonsl.Location = New System.Drawing.Point(326, 23)
        Me.Buticonsl.Name = "Buticonsl"
        Me.Buticonsl.Size = New System.Drawing.Size(75, 23)
        Me.Buticonsl.TabIndex = 13
        Me.Buticonsl.Text = "Duyệt"
        Me.Buticonsl.UseVisualStyleBackColor = True
        '
        'TBicon
        '
        Me.TBicon.Location = New System.Drawing.Point(48, 25)
        Me.TBicon.Name = "TBicon"
        Me.TBicon.Size = New System.Drawing.Size(272, 20)
        Me.TBicon.TabIndex = 12
        '
        'OFD
        '
        Me.OFD.Filter = "Tập tin ảnh (*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tif;*.tiff;*.wmf;*.tga)|*.bmp;*.jpg;" & _
            "*.jpeg;*.gif;*.png;*.tif;*.tiff;*.wmf;*.tga"
        '
        'TC1
        '
        Me.TC1.Controls.Add(Me.TPfolder)
        Me.TC1.Controls.Add(Me.TPsystem)
        Me.TC1.Controls.Add(Me.TPshell)
        Me.TC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC1.Location = New System.Drawing.Point(0, 0)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(632, 475)
        Me.TC1.TabIndex = 15
        '
        'TPfolder
        '
        Me.TPfolder.BackColor = System.Drawing.Color.AliceBlue
        Me.TPfolder.Controls.Add(Me.ET)
        Me.TPfolder.Controls.Add(Me.Buthelp)
        Me.TPfolder.Controls.Add(Me.GBcolor)
        Me.TPfolder.Controls.Add(Me.GBbg)
        Me.TPfolder.Controls.Add(Me.GBtip)
        Me.TPfolder.Controls.Add(Me.GBicon)
        Me.TPfolder.Controls.Add(Me.Butdel)
        Me.TPfolder.Controls.Add(Me.Butsave)
        Me.TPfolder.Controls.Add(Me.Butopen)
        Me.TPfolder.Location = New System.Drawing.Point(4, 22)
        Me.TPfolder.Name = "TPfolder"
        Me.TPfolder.Padding = New System.Windows.Forms.Padding(3)
        Me.TPfolder.Size = New System.Drawing.Size(624, 449)
        Me.TPfolder.TabIndex = 0
        Me.TPfolder.Text = "Thư mục"
        '
        'ET
        '
        Me.ET.AllowDrop = True
        Me.ET.Cursor = System.Windows.Forms.Cursors.Default
        Me.ET.Location = New System.Drawing.Point(6, 6)
        Me.ET.Name = "ET"
        Me.ET.ShowRootLines = False
        Me.ET.Size = New System.Drawing.Size(205, 406)
        Me.ET.StartUpDirectory = ExpTreeLib.ExpTree.StartDir.MyComputer
        Me.ET.TabIndex = 24
        '
        'Buthelp
        '
        Me.Buthelp.Location = New System.Drawing.Point(482, 418)
        Me.Buthelp.Name = "Buthelp"
        Me.Buthelp.Size = New System.Drawing.Size(23, 23)
        Me.Buthelp.TabIndex = 23
        Me.Buthelp.Text = "?"
        Me.Buthelp.UseVisualStyleBackColor = True
        '
        'GBcolor
        '
        Me.GBcolor.BackColor = System.Drawing.Color.AliceBlue
        Me.GBcolor.Controls.Add(Me.PBcolor)
        Me.GBcolor.Controls.Add(Me.Butchangecolor)
        Me.GBcolor.Location = New System.Drawing.Point(217, 362)
        Me.GBcolor.Name = "GBcolor"
        Me.GBcolor.Size = New System.Drawing.Size(210, 50)
        Me.GBcolor.TabIndex = 22
        Me.GBcolor.TabStop = False
        Me.GBcolor.Text = "Màu chữ"
        '
        'PBcolor
        '
        Me.PBcolor.BackColor = System.Drawing.Color.Black
        Me.PBcolor.Location = New System.Drawing.Point(6, 19)
        Me.PBcolor.Name = "PBcolor"
        Me.PBcolor.Size = New System.Drawing.Size(100, 25)
        Me.PBcolor.TabIndex = 0
        Me.PBcolor.TabStop = False
        '
        'Butchangecolor
        '
        Me.Butchangecolor.Location = New System.Drawing.Point(112, 19)
        Me.Butchangecolor.Name = "Butchangecolor"
        Me.Butchangecolor.Size = New System.Drawing.Size(75, 23)
        Me.Butchangecolor.TabIndex = 16
        Me.Butchangecolor.Text = "Thay đổi"
        Me.Butchangecolor.UseVisualStyleBackColor = True
        '
        'GBbg
        '
        Me.GBbg.BackColor = System.Drawing.Color.Transparent
        Me.GBbg.Controls.Add(Me.TBbg)
        Me.GBbg.Controls.Add(Me.PB)
        Me.GBbg.Controls.Add(Me.Butbgsl)
        Me.GBbg.Location = New System.Drawing.Point(217, 123)
        Me.GBbg.Name = "GBbg"
        Me.GBbg.Size = New System.Drawing.Size(411, 233)
        Me.GBbg.TabIndex = 21
        Me.GBbg.TabStop = False
        Me.GBbg.Text = "Ảnh nền"
        '
        'PB
        '
        Me.PB.BackColor = System.Drawing.Color.Transparent
        Me.PB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PB.Location = New System.Drawing.Point(10, 45)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(240, 180)
        Me.PB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB.TabIndex = 4
        Me.PB.TabStop = False
        '
        'GBtip
        '
        Me.GBtip.BackColor = System.Drawing.Color.Transparent
        Me.GBtip.Controls.Add(Me.TBtip)
        Me.GBtip.Location = New System.Drawing.Point(217, 72)
        Me.GBtip.Name = "GBtip"
        Me.GBtip.Size = New System.Drawing.Size(411, 45)
        Me.GBtip.TabIndex = 20
        Me.GBtip.TabStop = False
        Me.GBtip.Text = "Tip"
        '
        'TBtip
        '
        Me.TBtip.Location = New System.Drawing.Point(3, 16)
        Me.TBtip.Name = "TBtip"
        Me.TBtip.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.TBtip.Size = New System.Drawing.Size(398, 20)
        Me.TBtip.TabIndex = 0
        '
        'GBicon
        '
        Me.GBicon.BackColor = System.Drawing.Color.Transparent
        Me.GBicon.Controls.Add(Me.PBicon)
        Me.GBicon.Controls.Add(Me.TBicon)
        Me.GBicon.Controls.Add(Me.Buticonsl)
        Me.GBicon.Location = New System.Drawing.Point(217, 6)
        Me.GBicon.Name = "GBicon"
        Me.GBicon.Size = New System.Drawing.Size(411, 60)
        Me.GBicon.TabIndex = 19
        Me.GBicon.TabStop = False
        Me.GBicon.Text = "Biểu tượng"
        '
        'PBicon
        '
        Me.PBicon.BackColor = System.Drawing.Color.Transparent
        Me.PBicon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PBicon.Location = New System.Drawing.Point(10, 19)
        Me.PBicon.Name = "PBicon"
        Me.PBicon.Size = New System.Drawing.Size(32, 32)
        Me.PBicon.TabIndex = 14
        Me.PBicon.TabStop = False
        '
        'Butdel
        '
        Me.Butdel.Location = New System.Drawing.Point(401, 418)
        Me.Butdel.Name = "Butdel"
        Me.Butdel.Size = New System.Drawing.Size(75, 23)
        Me.Butdel.TabIndex = 18
        Me.Butdel.Text = "Xóa"
        Me.Butdel.UseVisualStyleBackColor = True
        '
        'Butsave
        '
        Me.Butsave.Location = New System.Drawing.Point(320, 418)
        Me.Butsave.Name = "Butsave"
        Me.Butsave.Size = New System.Drawing.Size(75, 23)
        Me.Butsave.TabIndex = 17
        Me.Butsave.Text = "Lưu lại"
        Me.Butsave.UseVisualStyleBackColor = True
        '
        'TPsystem
        '
        Me.TPsystem.BackColor = System.Drawing.Color.AliceBlue
        Me.TPsystem.Controls.Add(Me.Psysname)
        Me.TPsystem.Controls.Add(Me.LLbrbic)
        Me.TPsystem.Controls.Add(Me.LLbreseticon)
        Me.TPsystem.Controls.Add(Me.Butsysiconok)
        Me.TPsystem.Controls.Add(Me.Butsysiconsl)
        Me.TPsystem.Controls.Add(Me.TBsysicon)
        Me.TPsystem.Controls.Add(Me.Lbsysicon)
        Me.TPsystem.Controls.Add(Me.TC2)
        Me.TPsystem.Location = New System.Drawing.Point(4, 22)
        Me.TPsystem.Name = "TPsystem"
        Me.TPsystem.Padding = New System.Windows.Forms.Padding(3)
        Me.TPsystem.Size = New System.Drawing.Size(624, 449)
        Me.TPsystem.TabIndex = 1
        Me.TPsystem.Text = "Biểu tượng hệ thống"
        '
        'Psysname
        '
        Me.Psysname.AutoSize = True
        Me.Psysname.Controls.Add(Me.Butsysnamert)
        Me.Psysname.Controls.Add(Me.Lbsysname)
        Me.Psysname.Controls.Add(Me.Butsysnameok)
        Me.Psysname.Controls.Add(Me.TBsysname)
        Me.Psysname.Location = New System.Drawing.Point(32, 77)
        Me.Psysname.Name = "Psysname"
        Me.Psysname.Size = New System.Drawing.Size(465, 40)
        Me.Psysname.TabIndex = 25
        '
        'Butsysnamert
        '
        Me.Butsysnamert.Location = New System.Drawing.Point(387, 14)
        Me.Butsysnamert.Name = "Butsysnamert"
        Me.Butsysnamert.Size = New System.Drawing.Size(75, 23)
        Me.Butsysnamert.TabIndex = 25
        Me.Butsysnamert.Text = "Mặc định"
        Me.Butsysnamert.UseVisualStyleBackColor = True
        '
        'Lbsysname
        '
        Me.Lbsysname.AutoSize = True
        Me.Lbsysname.Location = New System.Drawing.Point(0, 0)
        Me.Lbsysname.Name = "Lbsysname"
        Me.Lbsysname.Size = New System.Drawing.Size(26, 13)
        Me.Lbsysname.TabIndex = 22
        Me.Lbsysname.Text = "Tên"
        '
        'Butsysnameok
        '
        Me.Butsysnameok.Location = New System.Drawing.Point(306, 14)
        Me.Butsysnameok.Name = "Butsysnameok"
        Me.Butsysnameok.Size = New System.Drawing.Size(75, 23)
        Me.Butsysnameok.TabIndex = 24
        Me.Butsysnameok.Text = "Đồng ý"
        Me.Butsysnameok.UseVisualStyleBackColor = True
        '
        'TBsysname
        '
        Me.TBsysname.Location = New System.Drawing.Point(0, 16)
        Me.TBsysname.Name = "TBsysname"
        Me.TBsysname.Size = New System.Drawing.Size(300, 20)
        Me.TBsysname.TabIndex = 23
        '
        'LLbrbic
        '
        Me.LLbrbic.AutoSize = True
        Me.LLbrbic.BackColor = System.Drawing.Color.Transparent
        Me.LLbrbic.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LLbrbic.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LLbrbic.LinkColor = System.Drawing.Color.Black
        Me.LLbrbic.Location = New System.Drawing.Point(278, 10)
        Me.LLbrbic.Name = "LLbrbic"
        Me.LLbrbic.Size = New System.Drawing.Size(280, 13)
        Me.LLbrbic.TabIndex = 21
        Me.LLbrbic.TabStop = True
        Me.LLbrbic.Text = "Rebuild Icon Cache , nếu bạn thấy Icon không hiện đúng"
        Me.LLbrbic.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LLbreseticon
        '
        Me.LLbreseticon.AutoSize = True
        Me.LLbreseticon.BackColor = System.Drawing.Color.Transparent
        Me.LLbreseticon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LLbreseticon.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LLbreseticon.LinkColor = System.Drawing.Color.Black
        Me.LLbreseticon.Location = New System.Drawing.Point(15, 10)
        Me.LLbreseticon.Name = "LLbreseticon"
        Me.LLbreseticon.Size = New System.Drawing.Size(195, 13)
        Me.LLbreseticon.TabIndex = 1
        Me.LLbreseticon.TabStop = True
        Me.LLbreseticon.Text = "Reset tất cả về mặc định của Windows"
        Me.LLbreseticon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Butsysiconok
        '
        Me.Butsysiconok.Location = New System.Drawing.Point(419, 50)
        Me.Butsysiconok.Name = "Butsysiconok"
        Me.Butsysiconok.Size = New System.Drawing.Size(75, 23)
        Me.Butsysiconok.TabIndex = 18
        Me.Butsysiconok.Text = "Đồng ý"
        Me.Butsysiconok.UseVisualStyleBackColor = True
        '
        'Butsysiconsl
        '
        Me.Butsysiconsl.Location = New System.Drawing.Point(338, 50)
        Me.Butsysiconsl.Name = "Butsysiconsl"
        Me.Butsysiconsl.Size = New System.Drawing.Size(75, 23)
        Me.Butsysiconsl.TabIndex = 17
        Me.Butsysiconsl.Text = "Duyệt"
        Me.Butsysiconsl.UseVisualStyleBackColor = True
        '
        'TBsysicon
        '
        Me.TBsysicon.Location = New System.Drawing.Point(32, 51)
        Me.TBsysicon.Name = "TBsysicon"
        Me.TBsysicon.Size = New System.Drawing.Size(300, 20)
        Me.TBsysicon.TabIndex = 16
        '
        'Lbsysicon
        '
        Me.Lbsysicon.AutoSize = True
        Me.Lbsysicon.BackColor = System.Drawing.Color.Transparent
        Me.Lbsysicon.Location = New System.Drawing.Point(29, 35)
        Me.Lbsysicon.Name = "Lbsysicon"
        Me.Lbsysicon.Size = New System.Drawing.Size(197, 13)
        Me.Lbsysicon.TabIndex = 15
        Me.Lbsysicon.Text = "Biểu tượng , để trống để dùng mặc định"
        '
        'TC2
        '
        Me.TC2.Controls.Add(Me.TPsystem1)
        Me.TC2.Controls.Add(Me.TPsystem2)
        Me.TC2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TC2.Location = New System.Drawing.Point(3, 126)
        Me.TC2.Name = "TC2"
        Me.TC2.SelectedIndex = 0
        Me.TC2.Size = New System.Drawing.Size(618, 320)
        Me.TC2.TabIndex = 20
        '
        'TPsystem1
        '
        Me.TPsystem1.Controls.Add(Me.LV1)
        Me.TPsystem1.Location = New System.Drawing.Point(4, 22)
        Me.TPsystem1.Name = "TPsystem1"
        Me.TPsystem1.Padding = New System.Windows.Forms.Padding(3)
        Me.TPsystem1.Size = New System.Drawing.Size(610, 294)
        Me.TPsystem1.TabIndex = 0
        Me.TPsystem1.Text = "1"
        Me.TPsystem1.UseVisualStyleBackColor = True
        '
        'LV1
        '
        Me.LV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV1.HideSelection = False
        Me.LV1.LargeImageList = Me.ILlarge
        Me.LV1.Location = New System.Drawing.Point(3, 3)
        Me.LV1.MultiSelect = False
        Me.LV1.Name = "LV1"
        Me.LV1.Size = New System.Drawing.Size(604, 288)
        Me.LV1.TabIndex = 0
        Me.LV1.TileSize = New System.Drawing.Size(200, 40)
        Me.LV1.UseCompatibleStateImageBehavior = False
        Me.LV1.View = System.Windows.Forms.View.Tile
        '
        'ILlarge
        '
        Me.ILlarge.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ILlarge.ImageSize = New System.Drawing.Size(32, 32)
        Me.ILlarge.TransparentColor = System.Drawing.Color.Transparent
        '
        'TPsystem2
        '
        Me.TPsystem2.Controls.Add(Me.LV3)
        Me.TPsystem2.Controls.Add(Me.LV2)
        Me.TPsystem2.Location = New System.Drawing.Point(4, 22)
        Me.TPsystem2.Name = "TPsystem2"
        Me.TPsystem2.Padding = New System.Windows.Forms.Padding(3)
        Me.TPsystem2.Size = New System.Drawing.Size(610, 294)
        Me.TPsystem2.TabIndex = 1
        Me.TPsystem2.Text = "2"
        Me.TPsystem2.UseVisualStyleBackColor = True
        '
        'LV3
        '
        Me.LV3.Dock = System.Windows.Forms.DockStyle.Top
        Me.LV3.FullRowSelect = True
        Me.LV3.HideSelection = False
        Me.LV3.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem11, ListViewItem12})
        Me.LV3.LargeImageList = Me.ILlarge
        Me.LV3.Location = New System.Drawing.Point(3, 3)
        Me.LV3.MultiSelect = False
        Me.LV3.Name = "LV3"
        Me.LV3.Size = New System.Drawing.Size(604, 60)
        Me.LV3.TabIndex = 1
        Me.LV3.UseCompatibleStateImageBehavior = False
        Me.LV3.View = System.Windows.Forms.View.Tile
        '
        'LV2
        '
        Me.LV2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LV2.FullRowSelect = True
        Me.LV2.HideSelection = False
        Me.LV2.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8})
        Me.LV2.LargeImageList = Me.ILlarge
        Me.LV2.Location = New System.Drawing.Point(3, 59)
        Me.LV2.MultiSelect = False
        Me.LV2.Name = "LV2"
        Me.LV2.Size = New System.Drawing.Size(604, 232)
        Me.LV2.TabIndex = 0
        Me.LV2.TileSize = New System.Drawing.Size(200, 40)
        Me.LV2.UseCompatibleStateImageBehavior = False
        Me.LV2.View = System.Windows.Forms.View.Tile
        '
        'TPshell
        '
        Me.TPshell.Controls.Add(Me.LLbshelldf)
        Me.TPshell.Controls.Add(Me.Butshelldel)
        Me.TPshell.Controls.Add(Me.Butshellok)
        Me.TPshell.Controls.Add(Me.Butshellsl)
        Me.TPshell.Controls.Add(Me.TBshell2)
        Me.TPshell.Controls.Add(Me.TBshell1)
        Me.TPshell.Controls.Add(Me.Lbshell3)
        Me.TPshell.Controls.Add(Me.Lbshell2)
        Me.TPshell.Controls.Add(Me.Label2)
        Me.TPshell.Controls.Add(Me.LVshell2)
        Me.TPshell.Controls.Add(Me.LVshell1)
        Me.TPshell.Controls.Add(Me.Lbshell1)
        Me.TPshell.Location = New System.Drawing.Point(4, 22)
        Me.TPshell.Name = "TPshell"
        Me.TPshell.Padding = New System.Windows.Forms.Padding(3)
        Me.TPshell.Size = New System.Drawing.Size(624, 449)
        Me.TPshell.TabIndex = 2
        Me.TPshell.Text = "Shell32.dll"
        Me.TPshell.UseVisualStyleBackColor = True
        '
        'Butshellok
        '
        Me.Butshellok.Location = New System.Drawing.Point(528, 375)
        Me.Butshellok.Name = "Butshellok"
        Me.Butshellok.Size = New System.Drawing.Size(75, 23)
        Me.Butshellok.TabIndex = 20
        Me.Butshellok.Text = "Đồng ý"
        Me.Butshellok.UseVisualStyleBackColor = True
        '
        'Butshellsl
        '
        Me.Butshellsl.Location = New System.Drawing.Point(447, 375)
        Me.Butshellsl.Name = "Butshellsl"
        Me.Butshellsl.Size = New System.Drawing.Size(75, 23)
        Me.Butshellsl.TabIndex = 19
        Me.Butshellsl.Text = "Duyệt"
        Me.Butshellsl.UseVisualStyleBackColor = True
        '
        'TBshell2
        '
        Me.TBshell2.Location = New System.Drawing.Point(141, 377)
        Me.TBshell2.Name = "TBshell2"
        Me.TBshell2.Size = New System.Drawing.Size(300, 20)
        Me.TBshell2.TabIndex = 7
        '
        'TBshell1
        '
        Me.TBshell1.BackColor = System.Drawing.SystemColors.Window
        Me.TBshell1.Location = New System.Drawing.Point(141, 351)
        Me.TBshell1.Name = "TBshell1"
        Me.TBshell1.ReadOnly = True
        Me.TBshell1.Size = New System.Drawing.Size(300, 20)
        Me.TBshell1.TabIndex = 6
        '
        'Lbshell3
        '
        Me.Lbshell3.AutoSize = True
        Me.Lbshell3.Location = New System.Drawing.Point(8, 354)
        Me.Lbshell3.Name = "Lbshell3"
        Me.Lbshell3.Size = New System.Drawing.Size(103, 39)
        Me.Lbshell3.TabIndex = 5
        Me.Lbshell3.Text = "Biểu tượng hiện giờ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Đổi " & _
            "biểu tượng khác"
        '
        'Lbshell2
        '
        Me.Lbshell2.AutoSize = True
        Me.Lbshell2.Location = New System.Drawing.Point(432, 28)
        Me.Lbshell2.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbshell2.Name = "Lbshell2"
        Me.Lbshell2.Size = New System.Drawing.Size(77, 13)
        Me.Lbshell2.TabIndex = 4
        Me.Lbshell2.Text = "Biểu tượng mới"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(123, 28)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Shell32.dll"
        '
        'LVshell2
        '
        Me.LVshell2.FullRowSelect = True
        Me.LVshell2.HideSelection = False
        Me.LVshell2.LargeImageList = Me.ILshell2
        Me.LVshell2.Location = New System.Drawing.Point(315, 44)
        Me.LVshell2.MultiSelect = False
        Me.LVshell2.Name = "LVshell2"
        Me.LVshell2.Size = New System.Drawing.Size(300, 300)
        Me.LVshell2.TabIndex = 2
        Me.LVshell2.UseCompatibleStateImageBehavior = False
        '
        'ILshell1
        '
        Me.ILshell1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ILshell1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ILshell1.TransparentColor = System.Drawing.Color.Transparent
        '
        'LVshell1
        '
        Me.LVshell1.FullRowSelect = True
        Me.LVshell1.HideSelection = False
        Me.LVshell1.LargeImageList = Me.ILshell1
        Me.LVshell1.Location = New System.Drawing.Point(9, 44)
        Me.LVshell1.MultiSelect = False
        Me.LVshell1.Name = "LVshell1"
        Me.LVshell1.Size = New System.Drawing.Size(300, 300)
        Me.LVshell1.TabIndex = 1
        Me.LVshell1.UseCompatibleStateImageBehavior = False
        '
        'Lbshell1
        '
        Me.Lbshell1.AutoSize = True
        Me.Lbshell1.Location = New System.Drawing.Point(8, 3)
        Me.Lbshell1.Name = "Lbshell1"
        Me.Lbshell1.Size = New System.Drawing.Size(393, 13)
        Me.Lbshell1.TabIndex = 0
        Me.Lbshell1.Text = "Đây là tất cả biểu tượng trong tập tin Shell32.dll , và bạn có thể thay đổi hết tụ" & _
            "i nó"
        '
        'ClD
        '
        Me.ClD.FullOpen = True
        '
        'ILshell2
        '
        Me.ILshell2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ILshell2.ImageSize = New System.Drawing.Size(32, 32)
        Me.ILshell2.TransparentColor = System.Drawing.Color.Transparent
        '
        'Butshelldel
        '
        Me.Butshelldel.Location = New System.Drawing.Point(447, 350)
        Me.Butshelldel.Name = "Butshelldel"
        Me.Butshelldel.Size = New System.Drawing.Size(75, 23)
        Me.Butshelldel.TabIndex = 26
        Me.Butshelldel.Text = "Mặc định"
        Me.Butshelldel.UseVisualStyleBackColor = True
        '
        'LLbshelldf
        '
        Me.LLbshelldf.AutoSize = True
        Me.LLbshelldf.BackColor = System.Drawing.Color.Transparent
        Me.LLbshelldf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LLbshelldf.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LLbshelldf.LinkColor = System.Drawing.Color.Black
        Me.LLbshelldf.Location = New System.Drawing.Point(8, 422)
        Me.LLbshelldf.Name = "LLbshelldf"
        Me.LLbshelldf.Size = New System.Drawing.Size(195, 13)
        Me.LLbshelldf.TabIndex = 27
        Me.LLbshelldf.TabStop = True
        Me.LLbshelldf.Text = "Reset tất cả về mặc định của Windows"
        Me.LLbshelldf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Styler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(632, 475)
        Me.Controls.Add(Me.TC1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Styler"
        Me.RightToLeftLayout = True
        Me.Text = "RegToy - Styler"
        Me.TC1.ResumeLayout(False)
        Me.TPfolder.ResumeLayout(False)
        Me.GBcolor.ResumeLayout(False)
        CType(Me.PBcolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBbg.ResumeLayout(False)
        Me.GBbg.PerformLayout()
        CType(Me.PB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBtip.ResumeLayout(False)
        Me.GBtip.PerformLayout()
        Me.GBicon.ResumeLayout(False)
        Me.GBicon.PerformLayout()
        CType(Me.PBicon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TPsystem.ResumeLayout(False)
        Me.TPsystem.PerformLayout()
        Me.Psysname.ResumeLayout(False)
        Me.Psysname.PerformLayout()
        Me.TC2.ResumeLayout(False)
        Me.TPsystem1.ResumeLayout(False)
        Me.TPsystem2.ResumeLayout(False)
        Me.TPshell.ResumeLayout(False)
        Me.TPshell.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ILsmall As System.Windows.Forms.ImageList
    Friend WithEvents PB As System.Windows.Forms.PictureBox
    Friend WithEvents TBbg As System.Windows.Forms.TextBox
    Friend WithEvents Butbgsl As System.Windows.Forms.Button
    Friend WithEvents Butopen As System.Windows.Forms.Button
    Friend WithEvents Buticonsl As System.Windows.Forms.Button
    Friend WithEvents TBicon As System.Windows.Forms.TextBox
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TC1 As System.Windows.Forms.TabControl
    Friend WithEvents TPfolder As System.Windows.Forms.TabPage
    Friend WithEvents TPsystem As System.Windows.Forms.TabPage
    Friend WithEvents Butsysiconok As System.Windows.Forms.Button
    Friend WithEvents Butsysiconsl As System.Windows.Forms.Button
    Friend WithEvents TBsysicon As System.Windows.Forms.TextBox
    Friend WithEvents Lbsysicon As System.Windows.Forms.Label
    Friend WithEvents LV1 As System.Windows.Forms.ListView
    Friend WithEvents TC2 As System.Windows.Forms.TabControl
    Friend WithEvents TPsystem1 As System.Windows.Forms.TabPage
    Friend WithEvents TPsystem2 As System.Windows.Forms.TabPage
    Friend WithEvents LV2 As System.Windows.Forms.ListView
    Friend WithEvents ILlarge As System.Windows.Forms.ImageList
    Friend WithEvents LV3 As System.Windows.Forms.ListView
    Friend WithEvents LLbreseticon As System.Windows.Forms.LinkLabel
    Friend WithEvents Butdel As System.Windows.Forms.Button
    Friend WithEvents Butsave As System.Windows.Forms.Button
    Friend WithEvents Butchangecolor As System.Windows.Forms.Button
    Friend WithEvents GBtip As System.Windows.Forms.GroupBox
    Friend WithEvents TBtip As System.Windows.Forms.TextBox
    Friend WithEvents GBicon As System.Windows.Forms.GroupBox
    Friend WithEvents PBcolor As System.Windows.Forms.PictureBox
    Friend WithEvents GBcolor As System.Windows.Forms.GroupBox
    Friend WithEvents GBbg As System.Windows.Forms.GroupBox
    Friend WithEvents ClD As System.Windows.Forms.ColorDialog
    Friend WithEvents LLbrbic As System.Windows.Forms.LinkLabel
    Friend WithEvents Buthelp As System.Windows.Forms.Button
    Friend WithEvents Lbsysname As System.Windows.Forms.Label
    Friend WithEvents Butsysnameok As System.Windows.Forms.Button
    Friend WithEvents TBsysname As System.Windows.Forms.TextBox
    Friend WithEvents Psysname As System.Windows.Forms.Panel
    Friend WithEvents Butsysnamert As System.Windows.Forms.Button
    Friend WithEvents ET As ExpTreeLib.ExpTree
    Friend WithEvents PBicon As System.Windows.Forms.PictureBox
    Friend WithEvents TPshell As System.Windows.Forms.TabPage
    Friend WithEvents Butshellok As System.Windows.Forms.Button
    Friend WithEvents Butshellsl As System.Windows.Forms.Button
    Friend WithEvents TBshell2 As System.Windows.Forms.TextBox
    Friend WithEvents TBshell1 As System.Windows.Forms.TextBox
    Friend WithEvents Lbshell3 As System.Windows.Forms.Label
    Friend WithEvents Lbshell2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LVshell2 As System.Windows.Forms.ListView
    Friend WithEvents ILshell1 As System.Windows.Forms.ImageList
    Friend WithEvents LVshell1 As System.Windows.Forms.ListView
    Friend WithEvents Lbshell1 As System.Windows.Forms.Label
    Friend WithEvents ILshell2 As System.Windows.Forms.ImageList
    Friend WithEvents LLbshelldf As System.Windows.Forms.LinkLabel
    Friend WithEvents Butshelldel As System.Windows.Forms.Button

End Class
