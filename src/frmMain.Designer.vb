<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tbpLingua = New System.Windows.Forms.TabPage()
        Me.panLingua = New System.Windows.Forms.Panel()
        Me.lblLingua = New System.Windows.Forms.Label()
        Me.gbxLingua = New System.Windows.Forms.GroupBox()
        Me.btnCZ = New System.Windows.Forms.Button()
        Me.imgLingua = New System.Windows.Forms.ImageList(Me.components)
        Me.btnEN = New System.Windows.Forms.Button()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.tbpWelcome = New System.Windows.Forms.TabPage()
        Me.lblWelcomeStop = New System.Windows.Forms.Label()
        Me.llbFramework = New System.Windows.Forms.LinkLabel()
        Me.lblWelcomeClose = New System.Windows.Forms.Label()
        Me.lblWelcomeHead = New System.Windows.Forms.Label()
        Me.lblWelcomeNext = New System.Windows.Forms.Label()
        Me.lblWelcomeNote = New System.Windows.Forms.Label()
        Me.lblWelcomeInfo = New System.Windows.Forms.Label()
        Me.tbpFolder = New System.Windows.Forms.TabPage()
        Me.gbxFolder = New System.Windows.Forms.GroupBox()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.lblFolderFree = New System.Windows.Forms.Label()
        Me.lblFolderNeed = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btnFolder = New System.Windows.Forms.Button()
        Me.tbpLicense = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkLicense = New System.Windows.Forms.CheckBox()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.tbpInstall = New System.Windows.Forms.TabPage()
        Me.lblInstall = New System.Windows.Forms.Label()
        Me.pgbInstall = New System.Windows.Forms.ProgressBar()
        Me.gbxInstall = New System.Windows.Forms.GroupBox()
        Me.txtInstall = New System.Windows.Forms.TextBox()
        Me.tbpFinish = New System.Windows.Forms.TabPage()
        Me.panCompletion = New System.Windows.Forms.Panel()
        Me.lblCompletion = New System.Windows.Forms.Label()
        Me.gbxCompletion = New System.Windows.Forms.GroupBox()
        Me.chkMenu = New System.Windows.Forms.CheckBox()
        Me.chkDesktop = New System.Windows.Forms.CheckBox()
        Me.chkRun = New System.Windows.Forms.CheckBox()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblMadeBy = New System.Windows.Forms.Label()
        Me.fbdFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.bgwInstall = New System.ComponentModel.BackgroundWorker()
        Me.llbSQL = New System.Windows.Forms.LinkLabel()
        Me.tbpLingua.SuspendLayout()
        Me.panLingua.SuspendLayout()
        Me.gbxLingua.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tbpWelcome.SuspendLayout()
        Me.tbpFolder.SuspendLayout()
        Me.gbxFolder.SuspendLayout()
        Me.tbpLicense.SuspendLayout()
        Me.tbpInstall.SuspendLayout()
        Me.gbxInstall.SuspendLayout()
        Me.tbpFinish.SuspendLayout()
        Me.panCompletion.SuspendLayout()
        Me.gbxCompletion.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbpLingua
        '
        Me.tbpLingua.BackColor = System.Drawing.Color.Transparent
        Me.tbpLingua.Controls.Add(Me.panLingua)
        Me.tbpLingua.Controls.Add(Me.gbxLingua)
        Me.tbpLingua.Location = New System.Drawing.Point(4, 22)
        Me.tbpLingua.Name = "tbpLingua"
        Me.tbpLingua.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpLingua.Size = New System.Drawing.Size(429, 233)
        Me.tbpLingua.TabIndex = 0
        Me.tbpLingua.Text = "  Language  "
        Me.tbpLingua.UseVisualStyleBackColor = True
        '
        'panLingua
        '
        Me.panLingua.Controls.Add(Me.lblLingua)
        Me.panLingua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.panLingua.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.panLingua.Location = New System.Drawing.Point(260, 196)
        Me.panLingua.Name = "panLingua"
        Me.panLingua.Size = New System.Drawing.Size(139, 25)
        Me.panLingua.TabIndex = 5
        '
        'lblLingua
        '
        Me.lblLingua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblLingua.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblLingua.Location = New System.Drawing.Point(-2, 5)
        Me.lblLingua.Name = "lblLingua"
        Me.lblLingua.Size = New System.Drawing.Size(155, 20)
        Me.lblLingua.TabIndex = 4
        Me.lblLingua.Text = "click Next to continue"
        '
        'gbxLingua
        '
        Me.gbxLingua.Controls.Add(Me.btnCZ)
        Me.gbxLingua.Controls.Add(Me.btnEN)
        Me.gbxLingua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.gbxLingua.Location = New System.Drawing.Point(20, 19)
        Me.gbxLingua.Name = "gbxLingua"
        Me.gbxLingua.Size = New System.Drawing.Size(388, 192)
        Me.gbxLingua.TabIndex = 0
        Me.gbxLingua.TabStop = False
        Me.gbxLingua.Text = "Select your language"
        '
        'btnCZ
        '
        Me.btnCZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnCZ.ForeColor = System.Drawing.SystemColors.InactiveCaption
        Me.btnCZ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCZ.ImageIndex = 3
        Me.btnCZ.ImageList = Me.imgLingua
        Me.btnCZ.Location = New System.Drawing.Point(185, 120)
        Me.btnCZ.Name = "btnCZ"
        Me.btnCZ.Size = New System.Drawing.Size(145, 32)
        Me.btnCZ.TabIndex = 1
        Me.btnCZ.Text = "Česky"
        Me.btnCZ.UseVisualStyleBackColor = True
        '
        'imgLingua
        '
        Me.imgLingua.ImageStream = CType(resources.GetObject("imgLingua.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLingua.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLingua.Images.SetKeyName(0, "English.bmp")
        Me.imgLingua.Images.SetKeyName(1, "English_bw.bmp")
        Me.imgLingua.Images.SetKeyName(2, "Czech.bmp")
        Me.imgLingua.Images.SetKeyName(3, "Czech_bw.bmp")
        '
        'btnEN
        '
        Me.btnEN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnEN.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEN.ImageIndex = 0
        Me.btnEN.ImageList = Me.imgLingua
        Me.btnEN.Location = New System.Drawing.Point(61, 50)
        Me.btnEN.Name = "btnEN"
        Me.btnEN.Size = New System.Drawing.Size(145, 32)
        Me.btnEN.TabIndex = 0
        Me.btnEN.Text = "English"
        Me.btnEN.UseVisualStyleBackColor = True
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tbpLingua)
        Me.TabControl.Controls.Add(Me.tbpWelcome)
        Me.TabControl.Controls.Add(Me.tbpFolder)
        Me.TabControl.Controls.Add(Me.tbpLicense)
        Me.TabControl.Controls.Add(Me.tbpInstall)
        Me.TabControl.Controls.Add(Me.tbpFinish)
        Me.TabControl.Location = New System.Drawing.Point(2, 1)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(437, 259)
        Me.TabControl.TabIndex = 10
        '
        'tbpWelcome
        '
        Me.tbpWelcome.Controls.Add(Me.llbSQL)
        Me.tbpWelcome.Controls.Add(Me.lblWelcomeStop)
        Me.tbpWelcome.Controls.Add(Me.llbFramework)
        Me.tbpWelcome.Controls.Add(Me.lblWelcomeClose)
        Me.tbpWelcome.Controls.Add(Me.lblWelcomeHead)
        Me.tbpWelcome.Controls.Add(Me.lblWelcomeNext)
        Me.tbpWelcome.Controls.Add(Me.lblWelcomeNote)
        Me.tbpWelcome.Controls.Add(Me.lblWelcomeInfo)
        Me.tbpWelcome.Location = New System.Drawing.Point(4, 22)
        Me.tbpWelcome.Name = "tbpWelcome"
        Me.tbpWelcome.Size = New System.Drawing.Size(429, 233)
        Me.tbpWelcome.TabIndex = 1
        Me.tbpWelcome.Text = "  Welcome  "
        Me.tbpWelcome.UseVisualStyleBackColor = True
        '
        'lblWelcomeStop
        '
        Me.lblWelcomeStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblWelcomeStop.Location = New System.Drawing.Point(30, 206)
        Me.lblWelcomeStop.Name = "lblWelcomeStop"
        Me.lblWelcomeStop.Size = New System.Drawing.Size(366, 20)
        Me.lblWelcomeStop.TabIndex = 6
        Me.lblWelcomeStop.Text = "Not click"
        Me.lblWelcomeStop.Visible = False
        '
        'llbFramework
        '
        Me.llbFramework.ActiveLinkColor = System.Drawing.Color.Blue
        Me.llbFramework.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.llbFramework.LinkColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.llbFramework.Location = New System.Drawing.Point(30, 133)
        Me.llbFramework.Name = "llbFramework"
        Me.llbFramework.Size = New System.Drawing.Size(366, 15)
        Me.llbFramework.TabIndex = 5
        Me.llbFramework.TabStop = True
        Me.llbFramework.Text = "llbFramework"
        Me.llbFramework.VisitedLinkColor = System.Drawing.SystemColors.ActiveCaption
        '
        'lblWelcomeClose
        '
        Me.lblWelcomeClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblWelcomeClose.ForeColor = System.Drawing.Color.DimGray
        Me.lblWelcomeClose.Location = New System.Drawing.Point(30, 43)
        Me.lblWelcomeClose.Name = "lblWelcomeClose"
        Me.lblWelcomeClose.Size = New System.Drawing.Size(333, 23)
        Me.lblWelcomeClose.TabIndex = 4
        Me.lblWelcomeClose.Text = "the best substitution"
        Me.lblWelcomeClose.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblWelcomeHead
        '
        Me.lblWelcomeHead.AutoSize = True
        Me.lblWelcomeHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblWelcomeHead.Location = New System.Drawing.Point(30, 24)
        Me.lblWelcomeHead.Name = "lblWelcomeHead"
        Me.lblWelcomeHead.Size = New System.Drawing.Size(82, 15)
        Me.lblWelcomeHead.TabIndex = 0
        Me.lblWelcomeHead.Text = "Welcome to"
        '
        'lblWelcomeNext
        '
        Me.lblWelcomeNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblWelcomeNext.Location = New System.Drawing.Point(30, 191)
        Me.lblWelcomeNext.Name = "lblWelcomeNext"
        Me.lblWelcomeNext.Size = New System.Drawing.Size(366, 23)
        Me.lblWelcomeNext.TabIndex = 3
        Me.lblWelcomeNext.Text = "Click next"
        '
        'lblWelcomeNote
        '
        Me.lblWelcomeNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblWelcomeNote.Location = New System.Drawing.Point(30, 163)
        Me.lblWelcomeNote.Name = "lblWelcomeNote"
        Me.lblWelcomeNote.Size = New System.Drawing.Size(366, 28)
        Me.lblWelcomeNote.TabIndex = 2
        Me.lblWelcomeNote.Text = "Setup can not"
        '
        'lblWelcomeInfo
        '
        Me.lblWelcomeInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblWelcomeInfo.Location = New System.Drawing.Point(30, 75)
        Me.lblWelcomeInfo.Name = "lblWelcomeInfo"
        Me.lblWelcomeInfo.Size = New System.Drawing.Size(366, 58)
        Me.lblWelcomeInfo.TabIndex = 1
        Me.lblWelcomeInfo.Text = "Setup will"
        '
        'tbpFolder
        '
        Me.tbpFolder.Controls.Add(Me.gbxFolder)
        Me.tbpFolder.Location = New System.Drawing.Point(4, 22)
        Me.tbpFolder.Name = "tbpFolder"
        Me.tbpFolder.Size = New System.Drawing.Size(429, 233)
        Me.tbpFolder.TabIndex = 3
        Me.tbpFolder.Text = "  Destination  "
        Me.tbpFolder.UseVisualStyleBackColor = True
        '
        'gbxFolder
        '
        Me.gbxFolder.Controls.Add(Me.lblFolder)
        Me.gbxFolder.Controls.Add(Me.lblFolderFree)
        Me.gbxFolder.Controls.Add(Me.lblFolderNeed)
        Me.gbxFolder.Controls.Add(Me.txtFolder)
        Me.gbxFolder.Controls.Add(Me.btnFolder)
        Me.gbxFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.gbxFolder.Location = New System.Drawing.Point(20, 20)
        Me.gbxFolder.Name = "gbxFolder"
        Me.gbxFolder.Size = New System.Drawing.Size(388, 192)
        Me.gbxFolder.TabIndex = 1
        Me.gbxFolder.TabStop = False
        Me.gbxFolder.Text = "Enter install folder"
        '
        'lblFolder
        '
        Me.lblFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblFolder.Location = New System.Drawing.Point(12, 44)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(358, 58)
        Me.lblFolder.TabIndex = 4
        Me.lblFolder.Text = "Setup will"
        '
        'lblFolderFree
        '
        Me.lblFolderFree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblFolderFree.Location = New System.Drawing.Point(12, 147)
        Me.lblFolderFree.Name = "lblFolderFree"
        Me.lblFolderFree.Size = New System.Drawing.Size(142, 20)
        Me.lblFolderFree.TabIndex = 3
        Me.lblFolderFree.Text = "Volné místo:"
        '
        'lblFolderNeed
        '
        Me.lblFolderNeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblFolderNeed.Location = New System.Drawing.Point(152, 147)
        Me.lblFolderNeed.Name = "lblFolderNeed"
        Me.lblFolderNeed.Size = New System.Drawing.Size(137, 20)
        Me.lblFolderNeed.TabIndex = 2
        Me.lblFolderNeed.Text = "Potřebné místo:"
        '
        'txtFolder
        '
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFolder.Location = New System.Drawing.Point(15, 116)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(355, 20)
        Me.txtFolder.TabIndex = 6
        Me.txtFolder.Text = "c:\program files\obvozo\kalendar"
        '
        'btnFolder
        '
        Me.btnFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnFolder.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btnFolder.Location = New System.Drawing.Point(295, 144)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(75, 23)
        Me.btnFolder.TabIndex = 4
        Me.btnFolder.Text = "Procházet..."
        Me.btnFolder.UseVisualStyleBackColor = True
        '
        'tbpLicense
        '
        Me.tbpLicense.Controls.Add(Me.Label1)
        Me.tbpLicense.Controls.Add(Me.chkLicense)
        Me.tbpLicense.Controls.Add(Me.lblLicense)
        Me.tbpLicense.Controls.Add(Me.txtLicense)
        Me.tbpLicense.Location = New System.Drawing.Point(4, 22)
        Me.tbpLicense.Name = "tbpLicense"
        Me.tbpLicense.Size = New System.Drawing.Size(429, 233)
        Me.tbpLicense.TabIndex = 2
        Me.tbpLicense.Text = "  License  "
        Me.tbpLicense.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(31, 166)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(350, 1)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Label1"
        '
        'chkLicense
        '
        Me.chkLicense.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkLicense.Location = New System.Drawing.Point(78, 210)
        Me.chkLicense.Name = "chkLicense"
        Me.chkLicense.Size = New System.Drawing.Size(280, 17)
        Me.chkLicense.TabIndex = 2
        Me.chkLicense.Text = "Souhlasím"
        Me.chkLicense.UseVisualStyleBackColor = True
        '
        'lblLicense
        '
        Me.lblLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblLicense.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLicense.Location = New System.Drawing.Point(6, 175)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(416, 34)
        Me.lblLicense.TabIndex = 2
        Me.lblLicense.Text = "Setup will"
        '
        'txtLicense
        '
        Me.txtLicense.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLicense.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtLicense.Location = New System.Drawing.Point(6, 3)
        Me.txtLicense.Multiline = True
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.ReadOnly = True
        Me.txtLicense.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLicense.Size = New System.Drawing.Size(416, 159)
        Me.txtLicense.TabIndex = 0
        Me.txtLicense.Text = "License"
        '
        'tbpInstall
        '
        Me.tbpInstall.Controls.Add(Me.lblInstall)
        Me.tbpInstall.Controls.Add(Me.pgbInstall)
        Me.tbpInstall.Controls.Add(Me.gbxInstall)
        Me.tbpInstall.Location = New System.Drawing.Point(4, 22)
        Me.tbpInstall.Name = "tbpInstall"
        Me.tbpInstall.Size = New System.Drawing.Size(429, 233)
        Me.tbpInstall.TabIndex = 4
        Me.tbpInstall.Text = "  Installation  "
        Me.tbpInstall.UseVisualStyleBackColor = True
        '
        'lblInstall
        '
        Me.lblInstall.AutoSize = True
        Me.lblInstall.Location = New System.Drawing.Point(23, 18)
        Me.lblInstall.Name = "lblInstall"
        Me.lblInstall.Size = New System.Drawing.Size(57, 13)
        Me.lblInstall.TabIndex = 5
        Me.lblInstall.Text = "Installing..."
        '
        'pgbInstall
        '
        Me.pgbInstall.Location = New System.Drawing.Point(20, 31)
        Me.pgbInstall.Name = "pgbInstall"
        Me.pgbInstall.Size = New System.Drawing.Size(388, 24)
        Me.pgbInstall.TabIndex = 4
        '
        'gbxInstall
        '
        Me.gbxInstall.Controls.Add(Me.txtInstall)
        Me.gbxInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.gbxInstall.Location = New System.Drawing.Point(20, 61)
        Me.gbxInstall.Name = "gbxInstall"
        Me.gbxInstall.Size = New System.Drawing.Size(388, 151)
        Me.gbxInstall.TabIndex = 3
        Me.gbxInstall.TabStop = False
        '
        'txtInstall
        '
        Me.txtInstall.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtInstall.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtInstall.Location = New System.Drawing.Point(14, 14)
        Me.txtInstall.Multiline = True
        Me.txtInstall.Name = "txtInstall"
        Me.txtInstall.ReadOnly = True
        Me.txtInstall.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInstall.Size = New System.Drawing.Size(368, 130)
        Me.txtInstall.TabIndex = 4
        '
        'tbpFinish
        '
        Me.tbpFinish.Controls.Add(Me.panCompletion)
        Me.tbpFinish.Controls.Add(Me.gbxCompletion)
        Me.tbpFinish.Location = New System.Drawing.Point(4, 22)
        Me.tbpFinish.Name = "tbpFinish"
        Me.tbpFinish.Size = New System.Drawing.Size(429, 233)
        Me.tbpFinish.TabIndex = 5
        Me.tbpFinish.Text = "  Completion  "
        Me.tbpFinish.UseVisualStyleBackColor = True
        '
        'panCompletion
        '
        Me.panCompletion.Controls.Add(Me.lblCompletion)
        Me.panCompletion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.panCompletion.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.panCompletion.Location = New System.Drawing.Point(272, 196)
        Me.panCompletion.Name = "panCompletion"
        Me.panCompletion.Size = New System.Drawing.Size(127, 25)
        Me.panCompletion.TabIndex = 6
        '
        'lblCompletion
        '
        Me.lblCompletion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCompletion.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblCompletion.Location = New System.Drawing.Point(-2, 5)
        Me.lblCompletion.Name = "lblCompletion"
        Me.lblCompletion.Size = New System.Drawing.Size(155, 20)
        Me.lblCompletion.TabIndex = 4
        Me.lblCompletion.Text = "click Finish this setup"
        '
        'gbxCompletion
        '
        Me.gbxCompletion.Controls.Add(Me.chkMenu)
        Me.gbxCompletion.Controls.Add(Me.chkDesktop)
        Me.gbxCompletion.Controls.Add(Me.chkRun)
        Me.gbxCompletion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.gbxCompletion.Location = New System.Drawing.Point(20, 19)
        Me.gbxCompletion.Name = "gbxCompletion"
        Me.gbxCompletion.Size = New System.Drawing.Size(388, 192)
        Me.gbxCompletion.TabIndex = 4
        Me.gbxCompletion.TabStop = False
        Me.gbxCompletion.Text = "Zvolte závěrečné úlohy"
        '
        'chkMenu
        '
        Me.chkMenu.AutoSize = True
        Me.chkMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.chkMenu.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkMenu.Location = New System.Drawing.Point(50, 40)
        Me.chkMenu.Name = "chkMenu"
        Me.chkMenu.Size = New System.Drawing.Size(53, 17)
        Me.chkMenu.TabIndex = 0
        Me.chkMenu.Text = "Menu"
        Me.chkMenu.UseVisualStyleBackColor = True
        '
        'chkDesktop
        '
        Me.chkDesktop.AutoSize = True
        Me.chkDesktop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.chkDesktop.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkDesktop.Location = New System.Drawing.Point(50, 90)
        Me.chkDesktop.Name = "chkDesktop"
        Me.chkDesktop.Size = New System.Drawing.Size(59, 17)
        Me.chkDesktop.TabIndex = 1
        Me.chkDesktop.Text = "Plocha"
        Me.chkDesktop.UseVisualStyleBackColor = True
        '
        'chkRun
        '
        Me.chkRun.AutoSize = True
        Me.chkRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.chkRun.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkRun.Location = New System.Drawing.Point(50, 140)
        Me.chkRun.Name = "chkRun"
        Me.chkRun.Size = New System.Drawing.Size(58, 17)
        Me.chkRun.TabIndex = 2
        Me.chkRun.Tag = ""
        Me.chkRun.Text = "Spustit"
        Me.chkRun.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnNext.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btnNext.Location = New System.Drawing.Point(324, 266)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(104, 27)
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btnBack.Location = New System.Drawing.Point(12, 266)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(104, 27)
        Me.btnBack.TabIndex = 5
        Me.btnBack.Text = "Back"
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'lblMadeBy
        '
        Me.lblMadeBy.AutoEllipsis = True
        Me.lblMadeBy.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblMadeBy.Location = New System.Drawing.Point(133, 271)
        Me.lblMadeBy.Name = "lblMadeBy"
        Me.lblMadeBy.Size = New System.Drawing.Size(173, 16)
        Me.lblMadeBy.TabIndex = 3
        Me.lblMadeBy.Text = "ObvoZo Install System "
        Me.lblMadeBy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fbdFolder
        '
        Me.fbdFolder.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'bgwInstall
        '
        Me.bgwInstall.WorkerReportsProgress = True
        '
        'llbSQL
        '
        Me.llbSQL.ActiveLinkColor = System.Drawing.Color.Blue
        Me.llbSQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.llbSQL.LinkColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.llbSQL.Location = New System.Drawing.Point(30, 148)
        Me.llbSQL.Name = "llbSQL"
        Me.llbSQL.Size = New System.Drawing.Size(366, 15)
        Me.llbSQL.TabIndex = 7
        Me.llbSQL.TabStop = True
        Me.llbSQL.Text = "llbSQL"
        Me.llbSQL.VisitedLinkColor = System.Drawing.SystemColors.ActiveCaption
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(440, 299)
        Me.Controls.Add(Me.lblMadeBy)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.TabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Install"
        Me.tbpLingua.ResumeLayout(False)
        Me.panLingua.ResumeLayout(False)
        Me.gbxLingua.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.tbpWelcome.ResumeLayout(False)
        Me.tbpWelcome.PerformLayout()
        Me.tbpFolder.ResumeLayout(False)
        Me.gbxFolder.ResumeLayout(False)
        Me.gbxFolder.PerformLayout()
        Me.tbpLicense.ResumeLayout(False)
        Me.tbpLicense.PerformLayout()
        Me.tbpInstall.ResumeLayout(False)
        Me.tbpInstall.PerformLayout()
        Me.gbxInstall.ResumeLayout(False)
        Me.gbxInstall.PerformLayout()
        Me.tbpFinish.ResumeLayout(False)
        Me.panCompletion.ResumeLayout(False)
        Me.gbxCompletion.ResumeLayout(False)
        Me.gbxCompletion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbpLingua As System.Windows.Forms.TabPage
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tbpWelcome As System.Windows.Forms.TabPage
    Friend WithEvents tbpFolder As System.Windows.Forms.TabPage
    Friend WithEvents tbpLicense As System.Windows.Forms.TabPage
    Friend WithEvents tbpInstall As System.Windows.Forms.TabPage
    Friend WithEvents tbpFinish As System.Windows.Forms.TabPage
    Friend WithEvents gbxLingua As System.Windows.Forms.GroupBox
    Friend WithEvents btnEN As System.Windows.Forms.Button
    Friend WithEvents btnCZ As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblMadeBy As System.Windows.Forms.Label
    Friend WithEvents imgLingua As System.Windows.Forms.ImageList
    Friend WithEvents chkLicense As System.Windows.Forms.CheckBox
    Friend WithEvents lblWelcomeHead As System.Windows.Forms.Label
    Friend WithEvents lblWelcomeInfo As System.Windows.Forms.Label
    Friend WithEvents lblWelcomeNote As System.Windows.Forms.Label
    Friend WithEvents lblWelcomeNext As System.Windows.Forms.Label
    Friend WithEvents gbxFolder As System.Windows.Forms.GroupBox
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnFolder As System.Windows.Forms.Button
    Friend WithEvents fbdFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblFolderNeed As System.Windows.Forms.Label
    Friend WithEvents lblFolderFree As System.Windows.Forms.Label
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblWelcomeClose As System.Windows.Forms.Label
    Friend WithEvents gbxInstall As System.Windows.Forms.GroupBox
    Friend WithEvents txtInstall As System.Windows.Forms.TextBox
    Friend WithEvents panLingua As System.Windows.Forms.Panel
    Friend WithEvents lblLingua As System.Windows.Forms.Label
    Friend WithEvents pgbInstall As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInstall As System.Windows.Forms.Label
    Friend WithEvents bgwInstall As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkRun As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesktop As System.Windows.Forms.CheckBox
    Friend WithEvents chkMenu As System.Windows.Forms.CheckBox
    Friend WithEvents gbxCompletion As System.Windows.Forms.GroupBox
    Friend WithEvents panCompletion As System.Windows.Forms.Panel
    Friend WithEvents lblCompletion As System.Windows.Forms.Label
    Friend WithEvents llbFramework As System.Windows.Forms.LinkLabel
    Friend WithEvents lblWelcomeStop As System.Windows.Forms.Label
    Friend WithEvents llbSQL As System.Windows.Forms.LinkLabel

End Class
