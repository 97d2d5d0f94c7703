Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.MSMenu = New System.Windows.Forms.MenuStrip()
        Me.MSARVIGOSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSNetworkSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbARVIGOSetup = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbVolumeID = New System.Windows.Forms.Label()
        Me.lbChannel = New System.Windows.Forms.Label()
        Me.cbChannel = New System.Windows.Forms.ComboBox()
        Me.lbSourceSelectorID = New System.Windows.Forms.Label()
        Me.mtbCH8 = New System.Windows.Forms.MaskedTextBox()
        Me.mtbCH7 = New System.Windows.Forms.MaskedTextBox()
        Me.mtbCH6 = New System.Windows.Forms.MaskedTextBox()
        Me.mtbCH5 = New System.Windows.Forms.MaskedTextBox()
        Me.mtbCH4 = New System.Windows.Forms.MaskedTextBox()
        Me.mtbCH3 = New System.Windows.Forms.MaskedTextBox()
        Me.mtbCH2 = New System.Windows.Forms.MaskedTextBox()
        Me.mtbCH1 = New System.Windows.Forms.MaskedTextBox()
        Me.mtbSSID = New System.Windows.Forms.MaskedTextBox()
        Me.mtbVID = New System.Windows.Forms.MaskedTextBox()
        Me.btnSendSettings = New System.Windows.Forms.Button()
        Me.btnGetSettings = New System.Windows.Forms.Button()
        Me.mtbIPArvigo = New System.Windows.Forms.MaskedTextBox()
        Me.lbIPArvigo = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.gbFindArvigo = New System.Windows.Forms.GroupBox()
        Me.btnIdentify = New System.Windows.Forms.Button()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.btnDisconnect = New System.Windows.Forms.Button()
        Me.btnSearchArvigo = New System.Windows.Forms.Button()
        Me.lbARVIGO = New System.Windows.Forms.ListBox()
        Me.gbNetworkSetup = New System.Windows.Forms.GroupBox()
        Me.tbPortDSPSet = New System.Windows.Forms.TextBox()
        Me.cbPortNew = New System.Windows.Forms.ComboBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.lbDSPPortNew = New System.Windows.Forms.Label()
        Me.lbDSPortNr = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.tbOut = New System.Windows.Forms.TextBox()
        Me.tbCommandTest = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbIPDSPSet = New System.Windows.Forms.TextBox()
        Me.lbDSPIPaddress = New System.Windows.Forms.Label()
        Me.btnGetDSPIP = New System.Windows.Forms.Button()
        Me.gbArvigoSetIP = New System.Windows.Forms.GroupBox()
        Me.btnSetIPArvigo = New System.Windows.Forms.Button()
        Me.mtbIPArvigoNew = New System.Windows.Forms.MaskedTextBox()
        Me.lbIPArvigoNew = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.gbSetIP = New System.Windows.Forms.GroupBox()
        Me.gbDSPIP = New System.Windows.Forms.GroupBox()
        Me.mtbIPDSPNew = New System.Windows.Forms.MaskedTextBox()
        Me.lbIPDSPNew = New System.Windows.Forms.Label()
        Me.btnSetIPDSPnew = New System.Windows.Forms.Button()
        Me.gbSetxPicoIP = New System.Windows.Forms.GroupBox()
        Me.btnSetxPicoIP = New System.Windows.Forms.Button()
        Me.mtbIPxPicoNew = New System.Windows.Forms.MaskedTextBox()
        Me.lbIPxPicoNew = New System.Windows.Forms.Label()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.BWClient = New System.ComponentModel.BackgroundWorker()
        Me.BWConnect = New System.ComponentModel.BackgroundWorker()
        Me.BWClientSend = New System.ComponentModel.BackgroundWorker()
        Me.SSBottom = New System.Windows.Forms.StatusStrip()
        Me.pbProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.BWDisconnect = New System.ComponentModel.BackgroundWorker()
        Me.TimerDisconnect = New System.Windows.Forms.Timer(Me.components)
        Me.TimerConnect = New System.Windows.Forms.Timer(Me.components)
        Me.gbNetworkAdapter = New System.Windows.Forms.GroupBox()
        Me.btnRefreshNetwork = New System.Windows.Forms.Button()
        Me.lbNetworkAdapter = New System.Windows.Forms.ListBox()
        Me.BWGetIPDSP = New System.ComponentModel.BackgroundWorker()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.gbFWVersion = New System.Windows.Forms.GroupBox()
        Me.tbFWVersion = New System.Windows.Forms.TextBox()
        Me.btnGetFWVersion = New System.Windows.Forms.Button()
        Me.lbFWVersion = New System.Windows.Forms.Label()
        Me.lbDisconnectInfo2 = New System.Windows.Forms.Label()
        Me.lbDisconnectInfo1 = New System.Windows.Forms.Label()
        Me.BWSetDSPIP = New System.ComponentModel.BackgroundWorker()
        Me.BWIdentify = New System.ComponentModel.BackgroundWorker()
        Me.TimerIdentify = New System.Windows.Forms.Timer(Me.components)
        Me.pbLogo1 = New System.Windows.Forms.PictureBox()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.MSMenu.SuspendLayout()
        Me.gbARVIGOSetup.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFindArvigo.SuspendLayout()
        Me.gbNetworkSetup.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbArvigoSetIP.SuspendLayout()
        Me.gbSetIP.SuspendLayout()
        Me.gbDSPIP.SuspendLayout()
        Me.gbSetxPicoIP.SuspendLayout()
        Me.SSBottom.SuspendLayout()
        Me.gbNetworkAdapter.SuspendLayout()
        Me.gbFWVersion.SuspendLayout()
        CType(Me.pbLogo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MSMenu
        '
        Me.MSMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MSMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MSARVIGOSetup, Me.MSNetworkSetup, Me.MSAbout})
        Me.MSMenu.Location = New System.Drawing.Point(0, 0)
        Me.MSMenu.Name = "MSMenu"
        Me.MSMenu.Size = New System.Drawing.Size(1152, 24)
        Me.MSMenu.TabIndex = 0
        Me.MSMenu.Text = "MenuStrip1"
        '
        'MSARVIGOSetup
        '
        Me.MSARVIGOSetup.ForeColor = System.Drawing.Color.Gainsboro
        Me.MSARVIGOSetup.Name = "MSARVIGOSetup"
        Me.MSARVIGOSetup.Size = New System.Drawing.Size(92, 20)
        Me.MSARVIGOSetup.Text = "ELRINIX setup"
        '
        'MSNetworkSetup
        '
        Me.MSNetworkSetup.ForeColor = System.Drawing.Color.Gainsboro
        Me.MSNetworkSetup.Name = "MSNetworkSetup"
        Me.MSNetworkSetup.Size = New System.Drawing.Size(96, 20)
        Me.MSNetworkSetup.Text = "Network setup"
        '
        'MSAbout
        '
        Me.MSAbout.ForeColor = System.Drawing.Color.Gainsboro
        Me.MSAbout.Name = "MSAbout"
        Me.MSAbout.Size = New System.Drawing.Size(52, 20)
        Me.MSAbout.Text = "About"
        '
        'gbARVIGOSetup
        '
        Me.gbARVIGOSetup.BackColor = System.Drawing.Color.White
        Me.gbARVIGOSetup.Controls.Add(Me.Label2)
        Me.gbARVIGOSetup.Controls.Add(Me.Label1)
        Me.gbARVIGOSetup.Controls.Add(Me.lbVolumeID)
        Me.gbARVIGOSetup.Controls.Add(Me.lbChannel)
        Me.gbARVIGOSetup.Controls.Add(Me.cbChannel)
        Me.gbARVIGOSetup.Controls.Add(Me.lbSourceSelectorID)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbCH8)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbCH7)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbCH6)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbCH5)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbCH4)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbCH3)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbCH2)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbCH1)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbSSID)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbVID)
        Me.gbARVIGOSetup.Controls.Add(Me.btnSendSettings)
        Me.gbARVIGOSetup.Controls.Add(Me.btnGetSettings)
        Me.gbARVIGOSetup.Controls.Add(Me.mtbIPArvigo)
        Me.gbARVIGOSetup.Controls.Add(Me.lbIPArvigo)
        Me.gbARVIGOSetup.Controls.Add(Me.Button1)
        Me.gbARVIGOSetup.Controls.Add(Me.PictureBox1)
        Me.gbARVIGOSetup.Controls.Add(Me.ShapeContainer1)
        Me.gbARVIGOSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbARVIGOSetup.Location = New System.Drawing.Point(6, 156)
        Me.gbARVIGOSetup.Name = "gbARVIGOSetup"
        Me.gbARVIGOSetup.Size = New System.Drawing.Size(1130, 630)
        Me.gbARVIGOSetup.TabIndex = 1
        Me.gbARVIGOSetup.TabStop = False
        Me.gbARVIGOSetup.Text = "ELRINIX Setup"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(868, 200)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "(only letters and numbers are allowed)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(773, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Channel Name"
        '
        'lbVolumeID
        '
        Me.lbVolumeID.AutoSize = True
        Me.lbVolumeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVolumeID.Location = New System.Drawing.Point(129, 322)
        Me.lbVolumeID.Name = "lbVolumeID"
        Me.lbVolumeID.Size = New System.Drawing.Size(65, 13)
        Me.lbVolumeID.TabIndex = 88
        Me.lbVolumeID.Text = "Volume ID"
        '
        'lbChannel
        '
        Me.lbChannel.AutoSize = True
        Me.lbChannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbChannel.Location = New System.Drawing.Point(91, 200)
        Me.lbChannel.Name = "lbChannel"
        Me.lbChannel.Size = New System.Drawing.Size(120, 13)
        Me.lbChannel.TabIndex = 87
        Me.lbChannel.Text = "Amount of Channels"
        '
        'cbChannel
        '
        Me.cbChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbChannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbChannel.FormattingEnabled = True
        Me.cbChannel.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.cbChannel.Location = New System.Drawing.Point(94, 216)
        Me.cbChannel.Name = "cbChannel"
        Me.cbChannel.Size = New System.Drawing.Size(65, 21)
        Me.cbChannel.TabIndex = 83
        '
        'lbSourceSelectorID
        '
        Me.lbSourceSelectorID.AutoSize = True
        Me.lbSourceSelectorID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSourceSelectorID.Location = New System.Drawing.Point(79, 296)
        Me.lbSourceSelectorID.Name = "lbSourceSelectorID"
        Me.lbSourceSelectorID.Size = New System.Drawing.Size(115, 13)
        Me.lbSourceSelectorID.TabIndex = 78
        Me.lbSourceSelectorID.Text = "Source Selector ID"
        '
        'mtbCH8
        '
        Me.mtbCH8.AllowPromptAsInput = False
        Me.mtbCH8.AsciiOnly = True
        Me.mtbCH8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbCH8.Location = New System.Drawing.Point(776, 397)
        Me.mtbCH8.Mask = "&CCCCCC"
        Me.mtbCH8.Name = "mtbCH8"
        Me.mtbCH8.Size = New System.Drawing.Size(86, 20)
        Me.mtbCH8.TabIndex = 64
        Me.mtbCH8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtbCH7
        '
        Me.mtbCH7.AllowPromptAsInput = False
        Me.mtbCH7.AsciiOnly = True
        Me.mtbCH7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbCH7.Location = New System.Drawing.Point(776, 371)
        Me.mtbCH7.Mask = "&CCCCCC"
        Me.mtbCH7.Name = "mtbCH7"
        Me.mtbCH7.Size = New System.Drawing.Size(86, 20)
        Me.mtbCH7.TabIndex = 63
        Me.mtbCH7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtbCH6
        '
        Me.mtbCH6.AllowPromptAsInput = False
        Me.mtbCH6.AsciiOnly = True
        Me.mtbCH6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbCH6.Location = New System.Drawing.Point(776, 345)
        Me.mtbCH6.Mask = "&CCCCCC"
        Me.mtbCH6.Name = "mtbCH6"
        Me.mtbCH6.Size = New System.Drawing.Size(86, 20)
        Me.mtbCH6.TabIndex = 62
        Me.mtbCH6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtbCH5
        '
        Me.mtbCH5.AllowPromptAsInput = False
        Me.mtbCH5.AsciiOnly = True
        Me.mtbCH5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbCH5.Location = New System.Drawing.Point(776, 319)
        Me.mtbCH5.Mask = "&CCCCCC"
        Me.mtbCH5.Name = "mtbCH5"
        Me.mtbCH5.Size = New System.Drawing.Size(86, 20)
        Me.mtbCH5.TabIndex = 61
        Me.mtbCH5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtbCH4
        '
        Me.mtbCH4.AllowPromptAsInput = False
        Me.mtbCH4.AsciiOnly = True
        Me.mtbCH4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbCH4.Location = New System.Drawing.Point(776, 293)
        Me.mtbCH4.Mask = "&CCCCCC"
        Me.mtbCH4.Name = "mtbCH4"
        Me.mtbCH4.Size = New System.Drawing.Size(86, 20)
        Me.mtbCH4.TabIndex = 60
        Me.mtbCH4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtbCH3
        '
        Me.mtbCH3.AllowPromptAsInput = False
        Me.mtbCH3.AsciiOnly = True
        Me.mtbCH3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbCH3.Location = New System.Drawing.Point(776, 267)
        Me.mtbCH3.Mask = "&CCCCCC"
        Me.mtbCH3.Name = "mtbCH3"
        Me.mtbCH3.Size = New System.Drawing.Size(86, 20)
        Me.mtbCH3.TabIndex = 59
        Me.mtbCH3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtbCH2
        '
        Me.mtbCH2.AllowPromptAsInput = False
        Me.mtbCH2.AsciiOnly = True
        Me.mtbCH2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbCH2.Location = New System.Drawing.Point(776, 241)
        Me.mtbCH2.Mask = "&CCCCCC"
        Me.mtbCH2.Name = "mtbCH2"
        Me.mtbCH2.Size = New System.Drawing.Size(86, 20)
        Me.mtbCH2.TabIndex = 58
        Me.mtbCH2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtbCH1
        '
        Me.mtbCH1.AllowPromptAsInput = False
        Me.mtbCH1.AsciiOnly = True
        Me.mtbCH1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbCH1.Location = New System.Drawing.Point(776, 216)
        Me.mtbCH1.Mask = "&CCCCCC"
        Me.mtbCH1.Name = "mtbCH1"
        Me.mtbCH1.Size = New System.Drawing.Size(86, 20)
        Me.mtbCH1.TabIndex = 57
        Me.mtbCH1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtbSSID
        '
        Me.mtbSSID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbSSID.Location = New System.Drawing.Point(200, 293)
        Me.mtbSSID.Mask = "0000"
        Me.mtbSSID.Name = "mtbSSID"
        Me.mtbSSID.Size = New System.Drawing.Size(62, 20)
        Me.mtbSSID.TabIndex = 49
        '
        'mtbVID
        '
        Me.mtbVID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbVID.Location = New System.Drawing.Point(200, 319)
        Me.mtbVID.Mask = "0000"
        Me.mtbVID.Name = "mtbVID"
        Me.mtbVID.Size = New System.Drawing.Size(62, 20)
        Me.mtbVID.TabIndex = 50
        '
        'btnSendSettings
        '
        Me.btnSendSettings.Enabled = False
        Me.btnSendSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSendSettings.Location = New System.Drawing.Point(10, 65)
        Me.btnSendSettings.Name = "btnSendSettings"
        Me.btnSendSettings.Size = New System.Drawing.Size(90, 23)
        Me.btnSendSettings.TabIndex = 48
        Me.btnSendSettings.Text = "Send Settings"
        Me.btnSendSettings.UseVisualStyleBackColor = True
        '
        'btnGetSettings
        '
        Me.btnGetSettings.Enabled = False
        Me.btnGetSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetSettings.Location = New System.Drawing.Point(10, 27)
        Me.btnGetSettings.Name = "btnGetSettings"
        Me.btnGetSettings.Size = New System.Drawing.Size(90, 23)
        Me.btnGetSettings.TabIndex = 47
        Me.btnGetSettings.Text = "Get Settings"
        Me.btnGetSettings.UseVisualStyleBackColor = True
        '
        'mtbIPArvigo
        '
        Me.mtbIPArvigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbIPArvigo.Location = New System.Drawing.Point(1002, 549)
        Me.mtbIPArvigo.Mask = "000.000.000.000"
        Me.mtbIPArvigo.Name = "mtbIPArvigo"
        Me.mtbIPArvigo.Size = New System.Drawing.Size(100, 20)
        Me.mtbIPArvigo.TabIndex = 43
        Me.mtbIPArvigo.Visible = False
        '
        'lbIPArvigo
        '
        Me.lbIPArvigo.AutoSize = True
        Me.lbIPArvigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIPArvigo.Location = New System.Drawing.Point(1002, 533)
        Me.lbIPArvigo.Name = "lbIPArvigo"
        Me.lbIPArvigo.Size = New System.Drawing.Size(119, 13)
        Me.lbIPArvigo.TabIndex = 42
        Me.lbIPArvigo.Text = "ARVIGO IP-Address"
        Me.lbIPArvigo.Visible = False
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(818, 480)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 34
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(269, 100)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(428, 403)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape3, Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1124, 611)
        Me.ShapeContainer1.TabIndex = 33
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape3
        '
        Me.LineShape3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.LineShape3.BorderWidth = 2
        Me.LineShape3.Enabled = False
        Me.LineShape3.Name = "LineShape3"
        Me.LineShape3.X1 = 537
        Me.LineShape3.X2 = 767
        Me.LineShape3.Y1 = 209
        Me.LineShape3.Y2 = 209
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.LineShape1.BorderWidth = 2
        Me.LineShape1.Enabled = False
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 167
        Me.LineShape1.X2 = 397
        Me.LineShape1.Y1 = 209
        Me.LineShape1.Y2 = 209
        '
        'LineShape4
        '
        Me.LineShape4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape4.BorderWidth = 2
        Me.LineShape4.Enabled = False
        Me.LineShape4.Name = "LineShape4"
        Me.LineShape4.Visible = False
        Me.LineShape4.X1 = 139
        Me.LineShape4.X2 = 369
        Me.LineShape4.Y1 = 219
        Me.LineShape4.Y2 = 219
        '
        'LineShape2
        '
        Me.LineShape2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape2.BorderWidth = 2
        Me.LineShape2.Enabled = False
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.Visible = False
        Me.LineShape2.X1 = 139
        Me.LineShape2.X2 = 369
        Me.LineShape2.Y1 = 139
        Me.LineShape2.Y2 = 139
        '
        'gbFindArvigo
        '
        Me.gbFindArvigo.Controls.Add(Me.btnIdentify)
        Me.gbFindArvigo.Controls.Add(Me.btnConnect)
        Me.gbFindArvigo.Controls.Add(Me.btnDisconnect)
        Me.gbFindArvigo.Controls.Add(Me.btnSearchArvigo)
        Me.gbFindArvigo.Controls.Add(Me.lbARVIGO)
        Me.gbFindArvigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFindArvigo.Location = New System.Drawing.Point(12, 44)
        Me.gbFindArvigo.Name = "gbFindArvigo"
        Me.gbFindArvigo.Size = New System.Drawing.Size(491, 87)
        Me.gbFindArvigo.TabIndex = 50
        Me.gbFindArvigo.TabStop = False
        Me.gbFindArvigo.Text = "Find SOMEOs in network"
        '
        'btnIdentify
        '
        Me.btnIdentify.Enabled = False
        Me.btnIdentify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIdentify.Location = New System.Drawing.Point(310, 56)
        Me.btnIdentify.Name = "btnIdentify"
        Me.btnIdentify.Size = New System.Drawing.Size(75, 23)
        Me.btnIdentify.TabIndex = 57
        Me.btnIdentify.Text = "Identify"
        Me.btnIdentify.UseVisualStyleBackColor = True
        '
        'btnConnect
        '
        Me.btnConnect.Enabled = False
        Me.btnConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnect.Location = New System.Drawing.Point(396, 19)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect.TabIndex = 54
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'btnDisconnect
        '
        Me.btnDisconnect.Enabled = False
        Me.btnDisconnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDisconnect.Location = New System.Drawing.Point(396, 56)
        Me.btnDisconnect.Name = "btnDisconnect"
        Me.btnDisconnect.Size = New System.Drawing.Size(75, 23)
        Me.btnDisconnect.TabIndex = 55
        Me.btnDisconnect.Text = "Disconnect"
        Me.btnDisconnect.UseVisualStyleBackColor = True
        '
        'btnSearchArvigo
        '
        Me.btnSearchArvigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearchArvigo.Location = New System.Drawing.Point(310, 19)
        Me.btnSearchArvigo.Name = "btnSearchArvigo"
        Me.btnSearchArvigo.Size = New System.Drawing.Size(75, 23)
        Me.btnSearchArvigo.TabIndex = 50
        Me.btnSearchArvigo.Text = "Search"
        Me.btnSearchArvigo.UseVisualStyleBackColor = True
        '
        'lbARVIGO
        '
        Me.lbARVIGO.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbARVIGO.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbARVIGO.FormattingEnabled = True
        Me.lbARVIGO.ItemHeight = 14
        Me.lbARVIGO.Location = New System.Drawing.Point(6, 19)
        Me.lbARVIGO.Name = "lbARVIGO"
        Me.lbARVIGO.Size = New System.Drawing.Size(295, 60)
        Me.lbARVIGO.TabIndex = 0
        '
        'gbNetworkSetup
        '
        Me.gbNetworkSetup.Controls.Add(Me.tbPortDSPSet)
        Me.gbNetworkSetup.Controls.Add(Me.cbPortNew)
        Me.gbNetworkSetup.Controls.Add(Me.Button6)
        Me.gbNetworkSetup.Controls.Add(Me.lbDSPPortNew)
        Me.gbNetworkSetup.Controls.Add(Me.lbDSPortNr)
        Me.gbNetworkSetup.Controls.Add(Me.Button5)
        Me.gbNetworkSetup.Controls.Add(Me.tbOut)
        Me.gbNetworkSetup.Controls.Add(Me.tbCommandTest)
        Me.gbNetworkSetup.Controls.Add(Me.Button4)
        Me.gbNetworkSetup.Controls.Add(Me.GroupBox1)
        Me.gbNetworkSetup.Controls.Add(Me.gbArvigoSetIP)
        Me.gbNetworkSetup.Controls.Add(Me.RichTextBox1)
        Me.gbNetworkSetup.Controls.Add(Me.gbSetIP)
        Me.gbNetworkSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNetworkSetup.Location = New System.Drawing.Point(3, 756)
        Me.gbNetworkSetup.Name = "gbNetworkSetup"
        Me.gbNetworkSetup.Size = New System.Drawing.Size(1130, 630)
        Me.gbNetworkSetup.TabIndex = 3
        Me.gbNetworkSetup.TabStop = False
        Me.gbNetworkSetup.Text = "Network setup"
        '
        'tbPortDSPSet
        '
        Me.tbPortDSPSet.Enabled = False
        Me.tbPortDSPSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPortDSPSet.Location = New System.Drawing.Point(233, 316)
        Me.tbPortDSPSet.Name = "tbPortDSPSet"
        Me.tbPortDSPSet.Size = New System.Drawing.Size(100, 20)
        Me.tbPortDSPSet.TabIndex = 56
        Me.tbPortDSPSet.Visible = False
        '
        'cbPortNew
        '
        Me.cbPortNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPortNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPortNew.FormattingEnabled = True
        Me.cbPortNew.Items.AddRange(New Object() {"48630", "48631"})
        Me.cbPortNew.Location = New System.Drawing.Point(233, 289)
        Me.cbPortNew.Name = "cbPortNew"
        Me.cbPortNew.Size = New System.Drawing.Size(100, 21)
        Me.cbPortNew.TabIndex = 58
        Me.cbPortNew.Visible = False
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(10, 249)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(101, 23)
        Me.Button6.TabIndex = 62
        Me.Button6.Text = "Setup & Parameter"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'lbDSPPortNew
        '
        Me.lbDSPPortNew.AutoSize = True
        Me.lbDSPPortNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDSPPortNew.Location = New System.Drawing.Point(154, 292)
        Me.lbDSPPortNew.Name = "lbDSPPortNew"
        Me.lbDSPPortNew.Size = New System.Drawing.Size(77, 13)
        Me.lbDSPPortNew.TabIndex = 57
        Me.lbDSPPortNew.Text = "Remote Port"
        Me.lbDSPPortNew.Visible = False
        '
        'lbDSPortNr
        '
        Me.lbDSPortNr.AutoSize = True
        Me.lbDSPortNr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDSPortNr.Location = New System.Drawing.Point(155, 319)
        Me.lbDSPortNr.Name = "lbDSPortNr"
        Me.lbDSPortNr.Size = New System.Drawing.Size(77, 13)
        Me.lbDSPortNr.TabIndex = 41
        Me.lbDSPortNr.Text = "Remote Port"
        Me.lbDSPortNr.Visible = False
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(445, 205)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 61
        Me.Button5.Text = "Convert"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'tbOut
        '
        Me.tbOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOut.Location = New System.Drawing.Point(302, 234)
        Me.tbOut.Name = "tbOut"
        Me.tbOut.Size = New System.Drawing.Size(255, 20)
        Me.tbOut.TabIndex = 60
        Me.tbOut.Visible = False
        '
        'tbCommandTest
        '
        Me.tbCommandTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCommandTest.Location = New System.Drawing.Point(302, 207)
        Me.tbCommandTest.Name = "tbCommandTest"
        Me.tbCommandTest.Size = New System.Drawing.Size(137, 20)
        Me.tbCommandTest.TabIndex = 59
        Me.tbCommandTest.Visible = False
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(528, 204)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 58
        Me.Button4.Text = "Send NAK"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbIPDSPSet)
        Me.GroupBox1.Controls.Add(Me.lbDSPIPaddress)
        Me.GroupBox1.Controls.Add(Me.btnGetDSPIP)
        Me.GroupBox1.Location = New System.Drawing.Point(302, 110)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 60)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Get DSP Network Information"
        '
        'tbIPDSPSet
        '
        Me.tbIPDSPSet.Enabled = False
        Me.tbIPDSPSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbIPDSPSet.Location = New System.Drawing.Point(87, 26)
        Me.tbIPDSPSet.Name = "tbIPDSPSet"
        Me.tbIPDSPSet.Size = New System.Drawing.Size(100, 20)
        Me.tbIPDSPSet.TabIndex = 55
        '
        'lbDSPIPaddress
        '
        Me.lbDSPIPaddress.AutoSize = True
        Me.lbDSPIPaddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDSPIPaddress.Location = New System.Drawing.Point(9, 29)
        Me.lbDSPIPaddress.Name = "lbDSPIPaddress"
        Me.lbDSPIPaddress.Size = New System.Drawing.Size(72, 13)
        Me.lbDSPIPaddress.TabIndex = 41
        Me.lbDSPIPaddress.Text = " IP-Address"
        '
        'btnGetDSPIP
        '
        Me.btnGetDSPIP.Enabled = False
        Me.btnGetDSPIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetDSPIP.Location = New System.Drawing.Point(193, 24)
        Me.btnGetDSPIP.Name = "btnGetDSPIP"
        Me.btnGetDSPIP.Size = New System.Drawing.Size(75, 23)
        Me.btnGetDSPIP.TabIndex = 54
        Me.btnGetDSPIP.Text = "Get"
        Me.btnGetDSPIP.UseVisualStyleBackColor = True
        '
        'gbArvigoSetIP
        '
        Me.gbArvigoSetIP.Controls.Add(Me.btnSetIPArvigo)
        Me.gbArvigoSetIP.Controls.Add(Me.mtbIPArvigoNew)
        Me.gbArvigoSetIP.Controls.Add(Me.lbIPArvigoNew)
        Me.gbArvigoSetIP.Location = New System.Drawing.Point(17, 585)
        Me.gbArvigoSetIP.Name = "gbArvigoSetIP"
        Me.gbArvigoSetIP.Size = New System.Drawing.Size(272, 63)
        Me.gbArvigoSetIP.TabIndex = 43
        Me.gbArvigoSetIP.TabStop = False
        Me.gbArvigoSetIP.Text = "Set ARVIGO IP"
        Me.gbArvigoSetIP.Visible = False
        '
        'btnSetIPArvigo
        '
        Me.btnSetIPArvigo.Enabled = False
        Me.btnSetIPArvigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetIPArvigo.Location = New System.Drawing.Point(191, 26)
        Me.btnSetIPArvigo.Name = "btnSetIPArvigo"
        Me.btnSetIPArvigo.Size = New System.Drawing.Size(75, 23)
        Me.btnSetIPArvigo.TabIndex = 43
        Me.btnSetIPArvigo.Text = "Set"
        Me.btnSetIPArvigo.UseVisualStyleBackColor = True
        '
        'mtbIPArvigoNew
        '
        Me.mtbIPArvigoNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbIPArvigoNew.Location = New System.Drawing.Point(84, 28)
        Me.mtbIPArvigoNew.Mask = "000.000.000.000"
        Me.mtbIPArvigoNew.Name = "mtbIPArvigoNew"
        Me.mtbIPArvigoNew.Size = New System.Drawing.Size(100, 20)
        Me.mtbIPArvigoNew.TabIndex = 42
        '
        'lbIPArvigoNew
        '
        Me.lbIPArvigoNew.AutoSize = True
        Me.lbIPArvigoNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIPArvigoNew.Location = New System.Drawing.Point(6, 31)
        Me.lbIPArvigoNew.Name = "lbIPArvigoNew"
        Me.lbIPArvigoNew.Size = New System.Drawing.Size(72, 13)
        Me.lbIPArvigoNew.TabIndex = 41
        Me.lbIPArvigoNew.Text = " IP-Address"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(616, 19)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(500, 240)
        Me.RichTextBox1.TabIndex = 46
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        Me.RichTextBox1.WordWrap = False
        '
        'gbSetIP
        '
        Me.gbSetIP.Controls.Add(Me.gbDSPIP)
        Me.gbSetIP.Controls.Add(Me.gbSetxPicoIP)
        Me.gbSetIP.Location = New System.Drawing.Point(8, 19)
        Me.gbSetIP.Name = "gbSetIP"
        Me.gbSetIP.Size = New System.Drawing.Size(288, 160)
        Me.gbSetIP.TabIndex = 45
        Me.gbSetIP.TabStop = False
        Me.gbSetIP.Text = "Configure new IP Addresses"
        '
        'gbDSPIP
        '
        Me.gbDSPIP.Controls.Add(Me.mtbIPDSPNew)
        Me.gbDSPIP.Controls.Add(Me.lbIPDSPNew)
        Me.gbDSPIP.Controls.Add(Me.btnSetIPDSPnew)
        Me.gbDSPIP.Location = New System.Drawing.Point(6, 88)
        Me.gbDSPIP.Name = "gbDSPIP"
        Me.gbDSPIP.Size = New System.Drawing.Size(272, 63)
        Me.gbDSPIP.TabIndex = 44
        Me.gbDSPIP.TabStop = False
        Me.gbDSPIP.Text = "Set DSP Network Information"
        '
        'mtbIPDSPNew
        '
        Me.mtbIPDSPNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbIPDSPNew.Location = New System.Drawing.Point(84, 28)
        Me.mtbIPDSPNew.Mask = "000.000.000.000"
        Me.mtbIPDSPNew.Name = "mtbIPDSPNew"
        Me.mtbIPDSPNew.Size = New System.Drawing.Size(100, 20)
        Me.mtbIPDSPNew.TabIndex = 42
        '
        'lbIPDSPNew
        '
        Me.lbIPDSPNew.AutoSize = True
        Me.lbIPDSPNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIPDSPNew.Location = New System.Drawing.Point(6, 31)
        Me.lbIPDSPNew.Name = "lbIPDSPNew"
        Me.lbIPDSPNew.Size = New System.Drawing.Size(72, 13)
        Me.lbIPDSPNew.TabIndex = 41
        Me.lbIPDSPNew.Text = " IP-Address"
        '
        'btnSetIPDSPnew
        '
        Me.btnSetIPDSPnew.Enabled = False
        Me.btnSetIPDSPnew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetIPDSPnew.Location = New System.Drawing.Point(190, 27)
        Me.btnSetIPDSPnew.Name = "btnSetIPDSPnew"
        Me.btnSetIPDSPnew.Size = New System.Drawing.Size(75, 23)
        Me.btnSetIPDSPnew.TabIndex = 43
        Me.btnSetIPDSPnew.Text = "Set"
        Me.btnSetIPDSPnew.UseVisualStyleBackColor = True
        '
        'gbSetxPicoIP
        '
        Me.gbSetxPicoIP.Controls.Add(Me.btnSetxPicoIP)
        Me.gbSetxPicoIP.Controls.Add(Me.mtbIPxPicoNew)
        Me.gbSetxPicoIP.Controls.Add(Me.lbIPxPicoNew)
        Me.gbSetxPicoIP.Location = New System.Drawing.Point(5, 19)
        Me.gbSetxPicoIP.Name = "gbSetxPicoIP"
        Me.gbSetxPicoIP.Size = New System.Drawing.Size(272, 63)
        Me.gbSetxPicoIP.TabIndex = 50
        Me.gbSetxPicoIP.TabStop = False
        Me.gbSetxPicoIP.Text = "Set ELRINIX IP"
        '
        'btnSetxPicoIP
        '
        Me.btnSetxPicoIP.Enabled = False
        Me.btnSetxPicoIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetxPicoIP.Location = New System.Drawing.Point(190, 26)
        Me.btnSetxPicoIP.Name = "btnSetxPicoIP"
        Me.btnSetxPicoIP.Size = New System.Drawing.Size(75, 23)
        Me.btnSetxPicoIP.TabIndex = 43
        Me.btnSetxPicoIP.Text = "Set"
        Me.btnSetxPicoIP.UseVisualStyleBackColor = True
        '
        'mtbIPxPicoNew
        '
        Me.mtbIPxPicoNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtbIPxPicoNew.Location = New System.Drawing.Point(84, 28)
        Me.mtbIPxPicoNew.Mask = "000.000.000.000"
        Me.mtbIPxPicoNew.Name = "mtbIPxPicoNew"
        Me.mtbIPxPicoNew.Size = New System.Drawing.Size(100, 20)
        Me.mtbIPxPicoNew.TabIndex = 42
        '
        'lbIPxPicoNew
        '
        Me.lbIPxPicoNew.AutoSize = True
        Me.lbIPxPicoNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIPxPicoNew.Location = New System.Drawing.Point(6, 31)
        Me.lbIPxPicoNew.Name = "lbIPxPicoNew"
        Me.lbIPxPicoNew.Size = New System.Drawing.Size(72, 13)
        Me.lbIPxPicoNew.TabIndex = 41
        Me.lbIPxPicoNew.Text = " IP-Address"
        '
        'BWClient
        '
        Me.BWClient.WorkerSupportsCancellation = True
        '
        'BWConnect
        '
        Me.BWConnect.WorkerSupportsCancellation = True
        '
        'BWClientSend
        '
        Me.BWClientSend.WorkerSupportsCancellation = True
        '
        'SSBottom
        '
        Me.SSBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.SSBottom.GripMargin = New System.Windows.Forms.Padding(0)
        Me.SSBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pbProgressBar})
        Me.SSBottom.Location = New System.Drawing.Point(0, 776)
        Me.SSBottom.Name = "SSBottom"
        Me.SSBottom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SSBottom.Size = New System.Drawing.Size(1152, 22)
        Me.SSBottom.TabIndex = 53
        Me.SSBottom.Text = "StatusStrip1"
        '
        'pbProgressBar
        '
        Me.pbProgressBar.BackColor = System.Drawing.Color.White
        Me.pbProgressBar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.pbProgressBar.Name = "pbProgressBar"
        Me.pbProgressBar.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.pbProgressBar.Size = New System.Drawing.Size(100, 16)
        Me.pbProgressBar.Step = 1
        Me.pbProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'Timer2
        '
        Me.Timer2.Interval = 40
        '
        'BWDisconnect
        '
        Me.BWDisconnect.WorkerSupportsCancellation = True
        '
        'TimerDisconnect
        '
        Me.TimerDisconnect.Interval = 250
        '
        'TimerConnect
        '
        Me.TimerConnect.Interval = 200
        '
        'gbNetworkAdapter
        '
        Me.gbNetworkAdapter.Controls.Add(Me.btnRefreshNetwork)
        Me.gbNetworkAdapter.Controls.Add(Me.lbNetworkAdapter)
        Me.gbNetworkAdapter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNetworkAdapter.Location = New System.Drawing.Point(559, 44)
        Me.gbNetworkAdapter.Name = "gbNetworkAdapter"
        Me.gbNetworkAdapter.Size = New System.Drawing.Size(261, 87)
        Me.gbNetworkAdapter.TabIndex = 60
        Me.gbNetworkAdapter.TabStop = False
        Me.gbNetworkAdapter.Text = "Network adapter"
        Me.gbNetworkAdapter.Visible = False
        '
        'btnRefreshNetwork
        '
        Me.btnRefreshNetwork.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefreshNetwork.Location = New System.Drawing.Point(180, 19)
        Me.btnRefreshNetwork.Name = "btnRefreshNetwork"
        Me.btnRefreshNetwork.Size = New System.Drawing.Size(75, 23)
        Me.btnRefreshNetwork.TabIndex = 59
        Me.btnRefreshNetwork.Text = "Refresh"
        Me.btnRefreshNetwork.UseVisualStyleBackColor = True
        Me.btnRefreshNetwork.Visible = False
        '
        'lbNetworkAdapter
        '
        Me.lbNetworkAdapter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbNetworkAdapter.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNetworkAdapter.FormattingEnabled = True
        Me.lbNetworkAdapter.ItemHeight = 14
        Me.lbNetworkAdapter.Location = New System.Drawing.Point(6, 19)
        Me.lbNetworkAdapter.Name = "lbNetworkAdapter"
        Me.lbNetworkAdapter.Size = New System.Drawing.Size(168, 60)
        Me.lbNetworkAdapter.TabIndex = 0
        '
        'BWGetIPDSP
        '
        Me.BWGetIPDSP.WorkerSupportsCancellation = True
        '
        'Timer3
        '
        Me.Timer3.Interval = 150
        '
        'gbFWVersion
        '
        Me.gbFWVersion.Controls.Add(Me.tbFWVersion)
        Me.gbFWVersion.Controls.Add(Me.btnGetFWVersion)
        Me.gbFWVersion.Controls.Add(Me.lbFWVersion)
        Me.gbFWVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFWVersion.Location = New System.Drawing.Point(509, 44)
        Me.gbFWVersion.Name = "gbFWVersion"
        Me.gbFWVersion.Size = New System.Drawing.Size(344, 52)
        Me.gbFWVersion.TabIndex = 61
        Me.gbFWVersion.TabStop = False
        Me.gbFWVersion.Text = "Get Firmware version"
        Me.gbFWVersion.Visible = False
        '
        'tbFWVersion
        '
        Me.tbFWVersion.Enabled = False
        Me.tbFWVersion.Location = New System.Drawing.Point(69, 20)
        Me.tbFWVersion.Name = "tbFWVersion"
        Me.tbFWVersion.Size = New System.Drawing.Size(174, 20)
        Me.tbFWVersion.TabIndex = 57
        Me.tbFWVersion.Text = "ARVIGOnano2Sym=V1.0"
        '
        'btnGetFWVersion
        '
        Me.btnGetFWVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetFWVersion.Location = New System.Drawing.Point(249, 18)
        Me.btnGetFWVersion.Name = "btnGetFWVersion"
        Me.btnGetFWVersion.Size = New System.Drawing.Size(75, 23)
        Me.btnGetFWVersion.TabIndex = 43
        Me.btnGetFWVersion.Text = "Get"
        Me.btnGetFWVersion.UseVisualStyleBackColor = True
        '
        'lbFWVersion
        '
        Me.lbFWVersion.AutoSize = True
        Me.lbFWVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFWVersion.Location = New System.Drawing.Point(6, 23)
        Me.lbFWVersion.Name = "lbFWVersion"
        Me.lbFWVersion.Size = New System.Drawing.Size(57, 13)
        Me.lbFWVersion.TabIndex = 41
        Me.lbFWVersion.Text = "Firmware"
        '
        'lbDisconnectInfo2
        '
        Me.lbDisconnectInfo2.AutoSize = True
        Me.lbDisconnectInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDisconnectInfo2.Location = New System.Drawing.Point(509, 112)
        Me.lbDisconnectInfo2.Name = "lbDisconnectInfo2"
        Me.lbDisconnectInfo2.Size = New System.Drawing.Size(180, 13)
        Me.lbDisconnectInfo2.TabIndex = 63
        Me.lbDisconnectInfo2.Text = "or to change network settings!"
        Me.lbDisconnectInfo2.Visible = False
        '
        'lbDisconnectInfo1
        '
        Me.lbDisconnectInfo1.AutoSize = True
        Me.lbDisconnectInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDisconnectInfo1.Location = New System.Drawing.Point(509, 99)
        Me.lbDisconnectInfo1.Name = "lbDisconnectInfo1"
        Me.lbDisconnectInfo1.Size = New System.Drawing.Size(218, 13)
        Me.lbDisconnectInfo1.TabIndex = 62
        Me.lbDisconnectInfo1.Text = "Please disconnect to close programm"
        Me.lbDisconnectInfo1.Visible = False
        '
        'BWSetDSPIP
        '
        Me.BWSetDSPIP.WorkerSupportsCancellation = True
        '
        'BWIdentify
        '
        Me.BWIdentify.WorkerSupportsCancellation = True
        '
        'TimerIdentify
        '
        Me.TimerIdentify.Interval = 130
        '
        'pbLogo1
        '
        Me.pbLogo1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbLogo1.Image = CType(resources.GetObject("pbLogo1.Image"), System.Drawing.Image)
        Me.pbLogo1.Location = New System.Drawing.Point(888, 44)
        Me.pbLogo1.Name = "pbLogo1"
        Me.pbLogo1.Size = New System.Drawing.Size(254, 70)
        Me.pbLogo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo1.TabIndex = 36
        Me.pbLogo1.TabStop = False
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape4, Me.LineShape2})
        Me.ShapeContainer2.Size = New System.Drawing.Size(1152, 798)
        Me.ShapeContainer2.TabIndex = 64
        Me.ShapeContainer2.TabStop = False
        '
        'Main
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1152, 798)
        Me.Controls.Add(Me.gbFWVersion)
        Me.Controls.Add(Me.lbDisconnectInfo2)
        Me.Controls.Add(Me.lbDisconnectInfo1)
        Me.Controls.Add(Me.gbNetworkAdapter)
        Me.Controls.Add(Me.gbNetworkSetup)
        Me.Controls.Add(Me.SSBottom)
        Me.Controls.Add(Me.gbFindArvigo)
        Me.Controls.Add(Me.MSMenu)
        Me.Controls.Add(Me.gbARVIGOSetup)
        Me.Controls.Add(Me.pbLogo1)
        Me.Controls.Add(Me.ShapeContainer2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MSMenu
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contoso Labs: ELRINIX Setup Tool"
        Me.MSMenu.ResumeLayout(False)
        Me.MSMenu.PerformLayout()
        Me.gbARVIGOSetup.ResumeLayout(False)
        Me.gbARVIGOSetup.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFindArvigo.ResumeLayout(False)
        Me.gbNetworkSetup.ResumeLayout(False)
        Me.gbNetworkSetup.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbArvigoSetIP.ResumeLayout(False)
        Me.gbArvigoSetIP.PerformLayout()
        Me.gbSetIP.ResumeLayout(False)
        Me.gbDSPIP.ResumeLayout(False)
        Me.gbDSPIP.PerformLayout()
        Me.gbSetxPicoIP.ResumeLayout(False)
        Me.gbSetxPicoIP.PerformLayout()
        Me.SSBottom.ResumeLayout(False)
        Me.SSBottom.PerformLayout()
        Me.gbNetworkAdapter.ResumeLayout(False)
        Me.gbFWVersion.ResumeLayout(False)
        Me.gbFWVersion.PerformLayout()
        CType(Me.pbLogo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
