Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ButtonLogin = New System.Windows.Forms.Button()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabPageLogon = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxLoginAuto = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxLoginIp = New System.Windows.Forms.TextBox()
        Me.TextBoxLoginUser = New System.Windows.Forms.TextBox()
        Me.TextBoxLoginPassword = New System.Windows.Forms.TextBox()
        Me.TabPageWireless = New System.Windows.Forms.TabPage()
        Me.GroupBoxConnect = New System.Windows.Forms.GroupBox()
        Me.ComboBoxConnectBy = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ComboBoxConnectSortOrder = New System.Windows.Forms.ComboBox()
        Me.DataGridViewConnect = New System.Windows.Forms.DataGridView()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column65 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.GroupBoxScan = New System.Windows.Forms.GroupBox()
        Me.LabelScanNoData = New System.Windows.Forms.Label()
        Me.LabelScanCount5 = New System.Windows.Forms.Label()
        Me.LabelScanCount2 = New System.Windows.Forms.Label()
        Me.CheckBoxScanPublic = New System.Windows.Forms.CheckBox()
        Me.ComboBoxScanBand5 = New System.Windows.Forms.ComboBox()
        Me.DataGridViewScan = New System.Windows.Forms.DataGridView()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column51 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column48 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column52 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelScanBands = New System.Windows.Forms.Label()
        Me.ComboBoxScanBand2 = New System.Windows.Forms.ComboBox()
        Me.LabelScanBackground = New System.Windows.Forms.Label()
        Me.CheckBoxScanBackground = New System.Windows.Forms.CheckBox()
        Me.TabPageSearch = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxSearchPause = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSearchDebug = New System.Windows.Forms.CheckBox()
        Me.ListBoxSearch = New System.Windows.Forms.ListBox()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.LabelSearchNoData = New System.Windows.Forms.Label()
        Me.DataGridViewSearch = New System.Windows.Forms.DataGridView()
        Me.Column47 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column44 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column46 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.ButtonSearch = New System.Windows.Forms.Button()
        Me.CheckBoxSearchFound = New System.Windows.Forms.CheckBox()
        Me.TextBoxSearchSignal = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TabPageNetwork = New System.Windows.Forms.TabPage()
        Me.CheckBoxNetworkPause = New System.Windows.Forms.CheckBox()
        Me.CheckBoxNetworkDebug = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.DataGridViewNetworkRate = New System.Windows.Forms.DataGridView()
        Me.Column32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column49 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ListBoxNetwork = New System.Windows.Forms.ListBox()
        Me.DataGridViewNetworkStatus = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column66 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageVpn = New System.Windows.Forms.TabPage()
        Me.DataGridViewVpnServer = New System.Windows.Forms.DataGridView()
        Me.Column74 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column75 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column76 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBoxVpnControl = New System.Windows.Forms.GroupBox()
        Me.ButtonVpnCheck = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LabelVpnStatus = New System.Windows.Forms.Label()
        Me.ButtonVpnInstall = New System.Windows.Forms.Button()
        Me.ButtonVpnUninstall = New System.Windows.Forms.Button()
        Me.GroupBoxVpnSettings = New System.Windows.Forms.GroupBox()
        Me.ComboBoxVpnName = New System.Windows.Forms.ComboBox()
        Me.ButtonVpnDelay = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBoxVpnCheck = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxVpnPassword = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBoxVpnUser = New System.Windows.Forms.TextBox()
        Me.TextBoxVpnServer = New System.Windows.Forms.TextBox()
        Me.DataGridViewVpnRate = New System.Windows.Forms.DataGridView()
        Me.Column68 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column69 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column70 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column71 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column72 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column73 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageInternet = New System.Windows.Forms.TabPage()
        Me.ButtonInternetStop = New System.Windows.Forms.Button()
        Me.ImageListMain = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonInternetRefresh = New System.Windows.Forms.Button()
        Me.CheckBoxInternetLogin = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBoxInternetUrl = New System.Windows.Forms.TextBox()
        Me.ButtonInternetDefault = New System.Windows.Forms.Button()
        Me.WebBrowserInternet = New System.Windows.Forms.WebBrowser()
        Me.TabPageOptions = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.VScrollBarWlanMacVender = New System.Windows.Forms.VScrollBar()
        Me.VScrollBarWlanMac = New System.Windows.Forms.VScrollBar()
        Me.MaskedTextBoxWlanMac = New System.Windows.Forms.MaskedTextBox()
        Me.ButtonWlanMacSet = New System.Windows.Forms.Button()
        Me.ComboBoxWlanMac = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBoxWlanMacDefault = New System.Windows.Forms.TextBox()
        Me.LabelWlanMac = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.ButtonRecommend = New System.Windows.Forms.Button()
        Me.DataGridViewRecommend = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.ButtonDnsCheck = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ComboBoxDnsServer = New System.Windows.Forms.ComboBox()
        Me.ButtonDnsSet = New System.Windows.Forms.Button()
        Me.TextBoxDnsServer = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ButtonTxPower = New System.Windows.Forms.Button()
        Me.DataGridViewTxPower = New System.Windows.Forms.DataGridView()
        Me.Column63 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column64 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column56 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column53 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column55 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageSystem = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewInternetPassword = New System.Windows.Forms.DataGridView()
        Me.Column59 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column54 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column57 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column58 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewWirelessPassword = New System.Windows.Forms.DataGridView()
        Me.Column29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewSystem = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageSettings = New System.Windows.Forms.TabPage()
        Me.ButtonSettingsDefault = New System.Windows.Forms.Button()
        Me.GroupBoxSettingsSearch = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBoxSearchRevisit = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBoxSearchTimeout = New System.Windows.Forms.TextBox()
        Me.GroupBoxSettingsNetwork = New System.Windows.Forms.GroupBox()
        Me.TextBoxNetworkInfo = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBoxNetworkTimeout = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBoxNetworkUrl = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBoxSettingsInterface = New System.Windows.Forms.GroupBox()
        Me.TextBoxTelnetHeight = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxTelnetWidth = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBoxInterface = New System.Windows.Forms.ComboBox()
        Me.GroupBoxSettingsScan = New System.Windows.Forms.GroupBox()
        Me.ComboBoxScanSortOrder = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxScanRounds = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DataGridViewScanSort = New System.Windows.Forms.DataGridView()
        Me.ColumnScanSortColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnScanSortDirection = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TextBoxScanDuration = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBoxScanForgetLast = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBoxSettingsConnect = New System.Windows.Forms.GroupBox()
        Me.TextBoxConnectTimeout = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPageLog = New System.Windows.Forms.TabPage()
        Me.ButtonLogSystem = New System.Windows.Forms.Button()
        Me.CheckBoxLogPause = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ListBoxDebug = New System.Windows.Forms.ListBox()
        Me.CheckBoxDebug = New System.Windows.Forms.CheckBox()
        Me.TabPageAbout = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.ButtonAboutWebpage = New System.Windows.Forms.Button()
        Me.ButtonAboutVersion = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ListBoxAboutCopyright = New System.Windows.Forms.ListBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ListBoxAboutDescription = New System.Windows.Forms.ListBox()
        Me.StatusStripMain = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelSearch = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelState = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelInternet = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.TabControlMain.SuspendLayout()
        Me.TabPageLogon.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPageWireless.SuspendLayout()
        Me.GroupBoxConnect.SuspendLayout()
        CType(Me.DataGridViewConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxScan.SuspendLayout()
        CType(Me.DataGridViewScan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSearch.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        CType(Me.DataGridViewSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox17.SuspendLayout()
        Me.TabPageNetwork.SuspendLayout()
        CType(Me.DataGridViewNetworkRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewNetworkStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageVpn.SuspendLayout()
        CType(Me.DataGridViewVpnServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxVpnControl.SuspendLayout()
        Me.GroupBoxVpnSettings.SuspendLayout()
        CType(Me.DataGridViewVpnRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageInternet.SuspendLayout()
        Me.TabPageOptions.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.DataGridViewRecommend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridViewTxPower, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSystem.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DataGridViewInternetPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridViewWirelessPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridViewSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSettings.SuspendLayout()
        Me.GroupBoxSettingsSearch.SuspendLayout()
        Me.GroupBoxSettingsNetwork.SuspendLayout()
        Me.GroupBoxSettingsInterface.SuspendLayout()
        Me.GroupBoxSettingsScan.SuspendLayout()
        CType(Me.DataGridViewScanSort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxSettingsConnect.SuspendLayout()
        Me.TabPageLog.SuspendLayout()
        Me.TabPageAbout.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.StatusStripMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonLogin
        '
        Me.ButtonLogin.Location = New System.Drawing.Point(215, 23)
        Me.ButtonLogin.Name = "ButtonLogin"
        Me.ButtonLogin.Size = New System.Drawing.Size(58, 24)
        Me.ButtonLogin.TabIndex = 0
        Me.ButtonLogin.Text = "Login"
        Me.ButtonLogin.UseVisualStyleBackColor = True
        '
        'TabControlMain
        '
        Me.TabControlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlMain.Controls.Add(Me.TabPageLogon)
        Me.TabControlMain.Controls.Add(Me.TabPageWireless)
        Me.TabControlMain.Controls.Add(Me.TabPageSearch)
        Me.TabControlMain.Controls.Add(Me.TabPageNetwork)
        Me.TabControlMain.Controls.Add(Me.TabPageVpn)
        Me.TabControlMain.Controls.Add(Me.TabPageInternet)
        Me.TabControlMain.Controls.Add(Me.TabPageOptions)
        Me.TabControlMain.Controls.Add(Me.TabPageSystem)
        Me.TabControlMain.Controls.Add(Me.TabPageSettings)
        Me.TabControlMain.Controls.Add(Me.TabPageLog)
        Me.TabControlMain.Controls.Add(Me.TabPageAbout)
        Me.TabControlMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControlMain.Location = New System.Drawing.Point(0, 1)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.Padding = New System.Drawing.Point(9, 3)
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.ShowToolTips = True
        Me.TabControlMain.Size = New System.Drawing.Size(654, 442)
        Me.TabControlMain.TabIndex = 3
        '
        'TabPageLogon
        '
        Me.TabPageLogon.Controls.Add(Me.GroupBox4)
        Me.TabPageLogon.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLogon.Name = "TabPageLogon"
        Me.TabPageLogon.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPageLogon.Size = New System.Drawing.Size(646, 416)
        Me.TabPageLogon.TabIndex = 0
        Me.TabPageLogon.Text = "Logon"
        Me.TabPageLogon.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBoxLoginAuto)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.ButtonLogin)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.TextBoxLoginIp)
        Me.GroupBox4.Controls.Add(Me.TextBoxLoginUser)
        Me.GroupBox4.Controls.Add(Me.TextBoxLoginPassword)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(340, 110)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Logon"
        '
        'CheckBoxLoginAuto
        '
        Me.CheckBoxLoginAuto.AutoSize = True
        Me.CheckBoxLoginAuto.Checked = True
        Me.CheckBoxLoginAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLoginAuto.Location = New System.Drawing.Point(215, 77)
        Me.CheckBoxLoginAuto.Name = "CheckBoxLoginAuto"
        Me.CheckBoxLoginAuto.Size = New System.Drawing.Size(92, 17)
        Me.CheckBoxLoginAuto.TabIndex = 18
        Me.CheckBoxLoginAuto.Text = "Login on Start"
        Me.CheckBoxLoginAuto.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Address"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Password"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "User"
        '
        'TextBoxLoginIp
        '
        Me.TextBoxLoginIp.Location = New System.Drawing.Point(80, 23)
        Me.TextBoxLoginIp.Name = "TextBoxLoginIp"
        Me.TextBoxLoginIp.Size = New System.Drawing.Size(91, 20)
        Me.TextBoxLoginIp.TabIndex = 1
        Me.TextBoxLoginIp.Text = "192.168.88.1"
        '
        'TextBoxLoginUser
        '
        Me.TextBoxLoginUser.Location = New System.Drawing.Point(80, 48)
        Me.TextBoxLoginUser.Name = "TextBoxLoginUser"
        Me.TextBoxLoginUser.Size = New System.Drawing.Size(91, 20)
        Me.TextBoxLoginUser.TabIndex = 2
        Me.TextBoxLoginUser.Text = "admin"
        '
        'TextBoxLoginPassword
        '
        Me.TextBoxLoginPassword.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxLoginPassword.Location = New System.Drawing.Point(80, 75)
        Me.TextBoxLoginPassword.Name = "TextBoxLoginPassword"
        Me.TextBoxLoginPassword.Size = New System.Drawing.Size(91, 20)
        Me.TextBoxLoginPassword.TabIndex = 3
        '
        'TabPageWireless
        '
        Me.TabPageWireless.Controls.Add(Me.GroupBoxConnect)
        Me.TabPageWireless.Controls.Add(Me.GroupBoxScan)
        Me.TabPageWireless.Location = New System.Drawing.Point(4, 22)
        Me.TabPageWireless.Name = "TabPageWireless"
        Me.TabPageWireless.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPageWireless.Size = New System.Drawing.Size(646, 416)
        Me.TabPageWireless.TabIndex = 1
        Me.TabPageWireless.Text = "Wireless"
        Me.TabPageWireless.UseVisualStyleBackColor = True
        '
        'GroupBoxConnect
        '
        Me.GroupBoxConnect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxConnect.Controls.Add(Me.ComboBoxConnectBy)
        Me.GroupBoxConnect.Controls.Add(Me.Label31)
        Me.GroupBoxConnect.Controls.Add(Me.Label28)
        Me.GroupBoxConnect.Controls.Add(Me.ComboBoxConnectSortOrder)
        Me.GroupBoxConnect.Controls.Add(Me.DataGridViewConnect)
        Me.GroupBoxConnect.Controls.Add(Me.ButtonConnect)
        Me.GroupBoxConnect.Location = New System.Drawing.Point(6, 316)
        Me.GroupBoxConnect.Name = "GroupBoxConnect"
        Me.GroupBoxConnect.Size = New System.Drawing.Size(634, 93)
        Me.GroupBoxConnect.TabIndex = 9
        Me.GroupBoxConnect.TabStop = False
        Me.GroupBoxConnect.Text = "Connection"
        '
        'ComboBoxConnectBy
        '
        Me.ComboBoxConnectBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxConnectBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxConnectBy.FormattingEnabled = True
        Me.ComboBoxConnectBy.Items.AddRange(New Object() {"Ssid", "Mac"})
        Me.ComboBoxConnectBy.Location = New System.Drawing.Point(575, 15)
        Me.ComboBoxConnectBy.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ComboBoxConnectBy.Name = "ComboBoxConnectBy"
        Me.ComboBoxConnectBy.Size = New System.Drawing.Size(54, 21)
        Me.ComboBoxConnectBy.TabIndex = 12
        Me.ToolTipMain.SetToolTip(Me.ComboBoxConnectBy, resources.GetString("ComboBoxConnectBy.ToolTip"))
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(508, 17)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(65, 13)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "Connect By:"
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(508, 41)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(44, 13)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "Sort By:"
        '
        'ComboBoxConnectSortOrder
        '
        Me.ComboBoxConnectSortOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxConnectSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxConnectSortOrder.FormattingEnabled = True
        Me.ComboBoxConnectSortOrder.Items.AddRange(New Object() {"Signal", "Ssid", "Channel", "Settings"})
        Me.ComboBoxConnectSortOrder.Location = New System.Drawing.Point(564, 38)
        Me.ComboBoxConnectSortOrder.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ComboBoxConnectSortOrder.Name = "ComboBoxConnectSortOrder"
        Me.ComboBoxConnectSortOrder.Size = New System.Drawing.Size(66, 21)
        Me.ComboBoxConnectSortOrder.TabIndex = 9
        Me.ToolTipMain.SetToolTip(Me.ComboBoxConnectSortOrder, resources.GetString("ComboBoxConnectSortOrder.ToolTip"))
        '
        'DataGridViewConnect
        '
        Me.DataGridViewConnect.AllowUserToAddRows = False
        Me.DataGridViewConnect.AllowUserToDeleteRows = False
        Me.DataGridViewConnect.AllowUserToResizeColumns = False
        Me.DataGridViewConnect.AllowUserToResizeRows = False
        Me.DataGridViewConnect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewConnect.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewConnect.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewConnect.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewConnect.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridViewConnect.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column16, Me.Column17, Me.Column18, Me.Column6, Me.Column19, Me.Column20, Me.Column21, Me.Column23, Me.Column24, Me.Column25, Me.Column26, Me.Column4, Me.Column65})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewConnect.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewConnect.Location = New System.Drawing.Point(9, 17)
        Me.DataGridViewConnect.MultiSelect = False
        Me.DataGridViewConnect.Name = "DataGridViewConnect"
        Me.DataGridViewConnect.RowHeadersVisible = False
        Me.DataGridViewConnect.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridViewConnect.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewConnect.Size = New System.Drawing.Size(484, 69)
        Me.DataGridViewConnect.TabIndex = 7
        '
        'Column2
        '
        Me.Column2.HeaderText = "Status"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 43
        '
        'Column16
        '
        Me.Column16.HeaderText = "Band"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        Me.Column16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column16.Width = 38
        '
        'Column17
        '
        Me.Column17.HeaderText = "Mac"
        Me.Column17.Name = "Column17"
        Me.Column17.ReadOnly = True
        Me.Column17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column17.Width = 34
        '
        'Column18
        '
        Me.Column18.HeaderText = "Ssid"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        Me.Column18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column18.Width = 33
        '
        'Column6
        '
        Me.Column6.HeaderText = "Channel"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column6.Width = 52
        '
        'Column19
        '
        Me.Column19.HeaderText = "Password"
        Me.Column19.Name = "Column19"
        Me.Column19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column19.Width = 59
        '
        'Column20
        '
        Me.Column20.HeaderText = "Signal"
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        Me.Column20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column20.Width = 42
        '
        'Column21
        '
        Me.Column21.HeaderText = "Snr"
        Me.Column21.Name = "Column21"
        Me.Column21.ReadOnly = True
        Me.Column21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column21.Width = 29
        '
        'Column23
        '
        Me.Column23.HeaderText = "Quality"
        Me.Column23.Name = "Column23"
        Me.Column23.ReadOnly = True
        Me.Column23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column23.Width = 45
        '
        'Column24
        '
        Me.Column24.HeaderText = "Tx Rate"
        Me.Column24.Name = "Column24"
        Me.Column24.ReadOnly = True
        Me.Column24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column24.Width = 51
        '
        'Column25
        '
        Me.Column25.HeaderText = "Rx Rate"
        Me.Column25.Name = "Column25"
        Me.Column25.ReadOnly = True
        Me.Column25.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column25.Width = 52
        '
        'Column26
        '
        Me.Column26.HeaderText = "Security"
        Me.Column26.Name = "Column26"
        Me.Column26.ReadOnly = True
        Me.Column26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column26.Width = 51
        '
        'Column4
        '
        Me.Column4.HeaderText = "Security"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 51
        '
        'Column65
        '
        Me.Column65.HeaderText = "Protocol"
        Me.Column65.Name = "Column65"
        Me.Column65.ReadOnly = True
        Me.Column65.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column65.Width = 52
        '
        'ButtonConnect
        '
        Me.ButtonConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonConnect.Location = New System.Drawing.Point(511, 64)
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.Size = New System.Drawing.Size(75, 23)
        Me.ButtonConnect.TabIndex = 3
        Me.ButtonConnect.Text = "Connect"
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'GroupBoxScan
        '
        Me.GroupBoxScan.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxScan.Controls.Add(Me.LabelScanNoData)
        Me.GroupBoxScan.Controls.Add(Me.LabelScanCount5)
        Me.GroupBoxScan.Controls.Add(Me.LabelScanCount2)
        Me.GroupBoxScan.Controls.Add(Me.CheckBoxScanPublic)
        Me.GroupBoxScan.Controls.Add(Me.ComboBoxScanBand5)
        Me.GroupBoxScan.Controls.Add(Me.DataGridViewScan)
        Me.GroupBoxScan.Controls.Add(Me.LabelScanBands)
        Me.GroupBoxScan.Controls.Add(Me.ComboBoxScanBand2)
        Me.GroupBoxScan.Controls.Add(Me.LabelScanBackground)
        Me.GroupBoxScan.Controls.Add(Me.CheckBoxScanBackground)
        Me.GroupBoxScan.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxScan.Name = "GroupBoxScan"
        Me.GroupBoxScan.Size = New System.Drawing.Size(634, 310)
        Me.GroupBoxScan.TabIndex = 8
        Me.GroupBoxScan.TabStop = False
        Me.GroupBoxScan.Text = "Scan"
        '
        'LabelScanNoData
        '
        Me.LabelScanNoData.AutoSize = True
        Me.LabelScanNoData.BackColor = System.Drawing.SystemColors.Window
        Me.LabelScanNoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelScanNoData.Location = New System.Drawing.Point(90, 95)
        Me.LabelScanNoData.Name = "LabelScanNoData"
        Me.LabelScanNoData.Size = New System.Drawing.Size(109, 20)
        Me.LabelScanNoData.TabIndex = 12
        Me.LabelScanNoData.Text = "No Scan Data" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelScanCount5
        '
        Me.LabelScanCount5.AutoSize = True
        Me.LabelScanCount5.Location = New System.Drawing.Point(306, 23)
        Me.LabelScanCount5.Name = "LabelScanCount5"
        Me.LabelScanCount5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LabelScanCount5.Size = New System.Drawing.Size(19, 13)
        Me.LabelScanCount5.TabIndex = 10
        Me.LabelScanCount5.Text = "99"
        Me.ToolTipMain.SetToolTip(Me.LabelScanCount5, "# of 5GHz Access Points")
        '
        'LabelScanCount2
        '
        Me.LabelScanCount2.AutoSize = True
        Me.LabelScanCount2.Location = New System.Drawing.Point(161, 23)
        Me.LabelScanCount2.Name = "LabelScanCount2"
        Me.LabelScanCount2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LabelScanCount2.Size = New System.Drawing.Size(19, 13)
        Me.LabelScanCount2.TabIndex = 9
        Me.LabelScanCount2.Text = "99"
        Me.ToolTipMain.SetToolTip(Me.LabelScanCount2, "# of 2GHz Access Points")
        '
        'CheckBoxScanPublic
        '
        Me.CheckBoxScanPublic.AutoSize = True
        Me.CheckBoxScanPublic.Location = New System.Drawing.Point(359, 21)
        Me.CheckBoxScanPublic.Name = "CheckBoxScanPublic"
        Me.CheckBoxScanPublic.Size = New System.Drawing.Size(79, 17)
        Me.CheckBoxScanPublic.TabIndex = 8
        Me.CheckBoxScanPublic.Text = "Public Only"
        Me.CheckBoxScanPublic.UseVisualStyleBackColor = True
        '
        'ComboBoxScanBand5
        '
        Me.ComboBoxScanBand5.FormattingEnabled = True
        Me.ComboBoxScanBand5.Items.AddRange(New Object() {"5GHz-Disabled", "5ghz-a", "5ghz-a/n", "5ghz-a/n/ac", "5ghz-only-n", "5ghz-only-ac"})
        Me.ComboBoxScanBand5.Location = New System.Drawing.Point(201, 19)
        Me.ComboBoxScanBand5.Name = "ComboBoxScanBand5"
        Me.ComboBoxScanBand5.Size = New System.Drawing.Size(102, 21)
        Me.ComboBoxScanBand5.TabIndex = 7
        Me.ComboBoxScanBand5.Text = "5GHz-Disabled"
        '
        'DataGridViewScan
        '
        Me.DataGridViewScan.AllowUserToAddRows = False
        Me.DataGridViewScan.AllowUserToDeleteRows = False
        Me.DataGridViewScan.AllowUserToResizeColumns = False
        Me.DataGridViewScan.AllowUserToResizeRows = False
        Me.DataGridViewScan.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewScan.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewScan.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewScan.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewScan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridViewScan.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column7, Me.Column8, Me.Column51, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14, Me.Column15, Me.Column5, Me.Column50, Me.Column48, Me.Column52})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewScan.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewScan.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewScan.Location = New System.Drawing.Point(9, 46)
        Me.DataGridViewScan.Name = "DataGridViewScan"
        Me.DataGridViewScan.ReadOnly = True
        Me.DataGridViewScan.RowHeadersVisible = False
        Me.DataGridViewScan.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewScan.ShowCellErrors = False
        Me.DataGridViewScan.ShowCellToolTips = False
        Me.DataGridViewScan.ShowEditingIcon = False
        Me.DataGridViewScan.ShowRowErrors = False
        Me.DataGridViewScan.Size = New System.Drawing.Size(619, 258)
        Me.DataGridViewScan.TabIndex = 2
        '
        'Column7
        '
        Me.Column7.HeaderText = "Band"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column7.Width = 38
        '
        'Column8
        '
        Me.Column8.HeaderText = "Mac"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column8.Width = 34
        '
        'Column51
        '
        Me.Column51.HeaderText = "Bss"
        Me.Column51.Name = "Column51"
        Me.Column51.ReadOnly = True
        Me.Column51.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column51.ToolTipText = "Number of Basic Service Sets (Access Points)"
        Me.Column51.Width = 30
        '
        'Column9
        '
        Me.Column9.HeaderText = "Ssid"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column9.Width = 33
        '
        'Column10
        '
        Me.Column10.HeaderText = "Channel"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column10.Width = 52
        '
        'Column11
        '
        Me.Column11.HeaderText = "Security"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column11.Width = 51
        '
        'Column12
        '
        Me.Column12.HeaderText = "Signal"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column12.Width = 42
        '
        'Column13
        '
        Me.Column13.HeaderText = "Snr"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        Me.Column13.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column13.Width = 29
        '
        'Column14
        '
        Me.Column14.HeaderText = "Hits"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        Me.Column14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column14.Width = 31
        '
        'Column15
        '
        Me.Column15.HeaderText = "Last"
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        Me.Column15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column15.Width = 33
        '
        'Column5
        '
        Me.Column5.HeaderText = "Trys"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 33
        '
        'Column50
        '
        Me.Column50.HeaderText = "Previous"
        Me.Column50.Name = "Column50"
        Me.Column50.ReadOnly = True
        Me.Column50.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column50.Width = 54
        '
        'Column48
        '
        Me.Column48.HeaderText = "Color"
        Me.Column48.Name = "Column48"
        Me.Column48.ReadOnly = True
        Me.Column48.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column48.Visible = False
        Me.Column48.Width = 37
        '
        'Column52
        '
        Me.Column52.HeaderText = "Time"
        Me.Column52.Name = "Column52"
        Me.Column52.ReadOnly = True
        Me.Column52.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column52.Visible = False
        Me.Column52.Width = 36
        '
        'LabelScanBands
        '
        Me.LabelScanBands.AutoSize = True
        Me.LabelScanBands.Location = New System.Drawing.Point(15, 23)
        Me.LabelScanBands.Name = "LabelScanBands"
        Me.LabelScanBands.Size = New System.Drawing.Size(40, 13)
        Me.LabelScanBands.TabIndex = 5
        Me.LabelScanBands.Text = "Bands:"
        '
        'ComboBoxScanBand2
        '
        Me.ComboBoxScanBand2.FormattingEnabled = True
        Me.ComboBoxScanBand2.Items.AddRange(New Object() {"2GHz-Disabled", "2ghz-b", "2ghz-b/g", "2ghz-b/g/n", "2ghz-g/n", "2ghz-only-g", "2ghz-only-n"})
        Me.ComboBoxScanBand2.Location = New System.Drawing.Point(61, 19)
        Me.ComboBoxScanBand2.Name = "ComboBoxScanBand2"
        Me.ComboBoxScanBand2.Size = New System.Drawing.Size(97, 21)
        Me.ComboBoxScanBand2.TabIndex = 4
        Me.ComboBoxScanBand2.Text = "2GHz-Disabled"
        '
        'LabelScanBackground
        '
        Me.LabelScanBackground.AutoSize = True
        Me.LabelScanBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelScanBackground.Location = New System.Drawing.Point(452, 23)
        Me.LabelScanBackground.Name = "LabelScanBackground"
        Me.LabelScanBackground.Size = New System.Drawing.Size(180, 13)
        Me.LabelScanBackground.TabIndex = 11
        Me.LabelScanBackground.Text = "Cannot Scan while connecting"
        Me.LabelScanBackground.Visible = False
        '
        'CheckBoxScanBackground
        '
        Me.CheckBoxScanBackground.AutoSize = True
        Me.CheckBoxScanBackground.Checked = True
        Me.CheckBoxScanBackground.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxScanBackground.Location = New System.Drawing.Point(455, 21)
        Me.CheckBoxScanBackground.Name = "CheckBoxScanBackground"
        Me.CheckBoxScanBackground.Size = New System.Drawing.Size(112, 17)
        Me.CheckBoxScanBackground.TabIndex = 6
        Me.CheckBoxScanBackground.Text = "Scan Background"
        Me.ToolTipMain.SetToolTip(Me.CheckBoxScanBackground, "Scanning while connected:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a) Might effect preformance" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "b) " & _
                "Not possible for dual band")
        Me.CheckBoxScanBackground.UseVisualStyleBackColor = True
        '
        'TabPageSearch
        '
        Me.TabPageSearch.Controls.Add(Me.GroupBox1)
        Me.TabPageSearch.Controls.Add(Me.GroupBox19)
        Me.TabPageSearch.Controls.Add(Me.GroupBox17)
        Me.TabPageSearch.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSearch.Name = "TabPageSearch"
        Me.TabPageSearch.Size = New System.Drawing.Size(646, 416)
        Me.TabPageSearch.TabIndex = 6
        Me.TabPageSearch.Text = "Search"
        Me.TabPageSearch.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CheckBoxSearchPause)
        Me.GroupBox1.Controls.Add(Me.CheckBoxSearchDebug)
        Me.GroupBox1.Controls.Add(Me.ListBoxSearch)
        Me.GroupBox1.Location = New System.Drawing.Point(428, 71)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(210, 331)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search Log"
        '
        'CheckBoxSearchPause
        '
        Me.CheckBoxSearchPause.AutoSize = True
        Me.CheckBoxSearchPause.Location = New System.Drawing.Point(73, 18)
        Me.CheckBoxSearchPause.Name = "CheckBoxSearchPause"
        Me.CheckBoxSearchPause.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxSearchPause.TabIndex = 6
        Me.CheckBoxSearchPause.Text = "Pause"
        Me.CheckBoxSearchPause.UseVisualStyleBackColor = True
        '
        'CheckBoxSearchDebug
        '
        Me.CheckBoxSearchDebug.AutoSize = True
        Me.CheckBoxSearchDebug.Location = New System.Drawing.Point(146, 18)
        Me.CheckBoxSearchDebug.Name = "CheckBoxSearchDebug"
        Me.CheckBoxSearchDebug.Size = New System.Drawing.Size(58, 17)
        Me.CheckBoxSearchDebug.TabIndex = 5
        Me.CheckBoxSearchDebug.Text = "Details"
        Me.CheckBoxSearchDebug.UseVisualStyleBackColor = True
        '
        'ListBoxSearch
        '
        Me.ListBoxSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBoxSearch.FormattingEnabled = True
        Me.ListBoxSearch.HorizontalScrollbar = True
        Me.ListBoxSearch.Location = New System.Drawing.Point(9, 39)
        Me.ListBoxSearch.Name = "ListBoxSearch"
        Me.ListBoxSearch.Size = New System.Drawing.Size(195, 225)
        Me.ListBoxSearch.TabIndex = 3
        '
        'GroupBox19
        '
        Me.GroupBox19.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox19.Controls.Add(Me.LabelSearchNoData)
        Me.GroupBox19.Controls.Add(Me.DataGridViewSearch)
        Me.GroupBox19.Location = New System.Drawing.Point(8, 71)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(402, 331)
        Me.GroupBox19.TabIndex = 3
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Search Data"
        '
        'LabelSearchNoData
        '
        Me.LabelSearchNoData.AutoSize = True
        Me.LabelSearchNoData.BackColor = System.Drawing.SystemColors.Window
        Me.LabelSearchNoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSearchNoData.Location = New System.Drawing.Point(80, 66)
        Me.LabelSearchNoData.Name = "LabelSearchNoData"
        Me.LabelSearchNoData.Size = New System.Drawing.Size(109, 20)
        Me.LabelSearchNoData.TabIndex = 5
        Me.LabelSearchNoData.Text = "No Scan Data"
        '
        'DataGridViewSearch
        '
        Me.DataGridViewSearch.AllowUserToAddRows = False
        Me.DataGridViewSearch.AllowUserToDeleteRows = False
        Me.DataGridViewSearch.AllowUserToResizeColumns = False
        Me.DataGridViewSearch.AllowUserToResizeRows = False
        Me.DataGridViewSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewSearch.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewSearch.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewSearch.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSearch.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column47, Me.Column43, Me.Column38, Me.Column39, Me.Column44, Me.Column41, Me.Column45, Me.Column40, Me.Column42, Me.Column46})
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewSearch.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewSearch.EnableHeadersVisualStyles = False
        Me.DataGridViewSearch.Location = New System.Drawing.Point(6, 19)
        Me.DataGridViewSearch.MultiSelect = False
        Me.DataGridViewSearch.Name = "DataGridViewSearch"
        Me.DataGridViewSearch.ReadOnly = True
        Me.DataGridViewSearch.RowHeadersVisible = False
        Me.DataGridViewSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewSearch.ShowCellErrors = False
        Me.DataGridViewSearch.ShowCellToolTips = False
        Me.DataGridViewSearch.ShowEditingIcon = False
        Me.DataGridViewSearch.ShowRowErrors = False
        Me.DataGridViewSearch.Size = New System.Drawing.Size(390, 302)
        Me.DataGridViewSearch.TabIndex = 4
        '
        'Column47
        '
        Me.Column47.HeaderText = ""
        Me.Column47.Name = "Column47"
        Me.Column47.ReadOnly = True
        Me.Column47.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column47.Width = 5
        '
        'Column43
        '
        Me.Column43.HeaderText = "Band"
        Me.Column43.Name = "Column43"
        Me.Column43.ReadOnly = True
        Me.Column43.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column43.Width = 38
        '
        'Column38
        '
        Me.Column38.HeaderText = "Mac"
        Me.Column38.Name = "Column38"
        Me.Column38.ReadOnly = True
        Me.Column38.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column38.Width = 34
        '
        'Column39
        '
        Me.Column39.HeaderText = "Ssid"
        Me.Column39.Name = "Column39"
        Me.Column39.ReadOnly = True
        Me.Column39.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column39.Width = 33
        '
        'Column44
        '
        Me.Column44.HeaderText = "Channel"
        Me.Column44.Name = "Column44"
        Me.Column44.ReadOnly = True
        Me.Column44.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column44.Width = 52
        '
        'Column41
        '
        Me.Column41.HeaderText = "Signal"
        Me.Column41.Name = "Column41"
        Me.Column41.ReadOnly = True
        Me.Column41.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column41.Width = 42
        '
        'Column45
        '
        Me.Column45.HeaderText = "Security"
        Me.Column45.Name = "Column45"
        Me.Column45.ReadOnly = True
        Me.Column45.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column45.Width = 51
        '
        'Column40
        '
        Me.Column40.HeaderText = "Trys"
        Me.Column40.Name = "Column40"
        Me.Column40.ReadOnly = True
        Me.Column40.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column40.Width = 33
        '
        'Column42
        '
        Me.Column42.HeaderText = "Previous"
        Me.Column42.Name = "Column42"
        Me.Column42.ReadOnly = True
        Me.Column42.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column42.Width = 54
        '
        'Column46
        '
        Me.Column46.HeaderText = "Color"
        Me.Column46.Name = "Column46"
        Me.Column46.ReadOnly = True
        Me.Column46.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column46.Visible = False
        Me.Column46.Width = 37
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.ButtonSearch)
        Me.GroupBox17.Controls.Add(Me.CheckBoxSearchFound)
        Me.GroupBox17.Controls.Add(Me.TextBoxSearchSignal)
        Me.GroupBox17.Controls.Add(Me.Label19)
        Me.GroupBox17.Location = New System.Drawing.Point(8, 13)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(402, 52)
        Me.GroupBox17.TabIndex = 1
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Search Options"
        '
        'ButtonSearch
        '
        Me.ButtonSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSearch.Location = New System.Drawing.Point(18, 17)
        Me.ButtonSearch.Name = "ButtonSearch"
        Me.ButtonSearch.Size = New System.Drawing.Size(50, 22)
        Me.ButtonSearch.TabIndex = 8
        Me.ButtonSearch.Text = "Start"
        Me.ButtonSearch.UseVisualStyleBackColor = True
        '
        'CheckBoxSearchFound
        '
        Me.CheckBoxSearchFound.AutoSize = True
        Me.CheckBoxSearchFound.Checked = True
        Me.CheckBoxSearchFound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSearchFound.Location = New System.Drawing.Point(250, 21)
        Me.CheckBoxSearchFound.Name = "CheckBoxSearchFound"
        Me.CheckBoxSearchFound.Size = New System.Drawing.Size(135, 17)
        Me.CheckBoxSearchFound.TabIndex = 6
        Me.CheckBoxSearchFound.Text = "Stop if Internet is found"
        Me.CheckBoxSearchFound.UseVisualStyleBackColor = True
        '
        'TextBoxSearchSignal
        '
        Me.TextBoxSearchSignal.Location = New System.Drawing.Point(184, 19)
        Me.TextBoxSearchSignal.Name = "TextBoxSearchSignal"
        Me.TextBoxSearchSignal.Size = New System.Drawing.Size(31, 20)
        Me.TextBoxSearchSignal.TabIndex = 5
        Me.TextBoxSearchSignal.Tag = "Search Signal"
        Me.TextBoxSearchSignal.Text = "-85"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(90, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(88, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Min Signal Level:"
        Me.ToolTipMain.SetToolTip(Me.Label19, "Min Signal Level (dB)")
        '
        'TabPageNetwork
        '
        Me.TabPageNetwork.Controls.Add(Me.CheckBoxNetworkPause)
        Me.TabPageNetwork.Controls.Add(Me.CheckBoxNetworkDebug)
        Me.TabPageNetwork.Controls.Add(Me.Label15)
        Me.TabPageNetwork.Controls.Add(Me.DataGridViewNetworkRate)
        Me.TabPageNetwork.Controls.Add(Me.ListBoxNetwork)
        Me.TabPageNetwork.Controls.Add(Me.DataGridViewNetworkStatus)
        Me.TabPageNetwork.Location = New System.Drawing.Point(4, 22)
        Me.TabPageNetwork.Name = "TabPageNetwork"
        Me.TabPageNetwork.Size = New System.Drawing.Size(646, 416)
        Me.TabPageNetwork.TabIndex = 4
        Me.TabPageNetwork.Text = "Network"
        Me.TabPageNetwork.UseVisualStyleBackColor = True
        '
        'CheckBoxNetworkPause
        '
        Me.CheckBoxNetworkPause.AutoSize = True
        Me.CheckBoxNetworkPause.Location = New System.Drawing.Point(144, 90)
        Me.CheckBoxNetworkPause.Name = "CheckBoxNetworkPause"
        Me.CheckBoxNetworkPause.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxNetworkPause.TabIndex = 7
        Me.CheckBoxNetworkPause.Text = "Pause"
        Me.CheckBoxNetworkPause.UseVisualStyleBackColor = True
        '
        'CheckBoxNetworkDebug
        '
        Me.CheckBoxNetworkDebug.AutoSize = True
        Me.CheckBoxNetworkDebug.Location = New System.Drawing.Point(217, 90)
        Me.CheckBoxNetworkDebug.Name = "CheckBoxNetworkDebug"
        Me.CheckBoxNetworkDebug.Size = New System.Drawing.Size(58, 17)
        Me.CheckBoxNetworkDebug.TabIndex = 6
        Me.CheckBoxNetworkDebug.Text = "Details"
        Me.CheckBoxNetworkDebug.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 91)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Network Log:"
        '
        'DataGridViewNetworkRate
        '
        Me.DataGridViewNetworkRate.AllowUserToAddRows = False
        Me.DataGridViewNetworkRate.AllowUserToDeleteRows = False
        Me.DataGridViewNetworkRate.AllowUserToResizeColumns = False
        Me.DataGridViewNetworkRate.AllowUserToResizeRows = False
        Me.DataGridViewNetworkRate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewNetworkRate.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewNetworkRate.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewNetworkRate.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewNetworkRate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewNetworkRate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column32, Me.Column35, Me.Column49, Me.Column36, Me.Column34, Me.Column37, Me.Column33})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewNetworkRate.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewNetworkRate.Location = New System.Drawing.Point(296, 13)
        Me.DataGridViewNetworkRate.MultiSelect = False
        Me.DataGridViewNetworkRate.Name = "DataGridViewNetworkRate"
        Me.DataGridViewNetworkRate.ReadOnly = True
        Me.DataGridViewNetworkRate.RowHeadersVisible = False
        Me.DataGridViewNetworkRate.ShowCellErrors = False
        Me.DataGridViewNetworkRate.ShowCellToolTips = False
        Me.DataGridViewNetworkRate.ShowEditingIcon = False
        Me.DataGridViewNetworkRate.ShowRowErrors = False
        Me.DataGridViewNetworkRate.Size = New System.Drawing.Size(342, 393)
        Me.DataGridViewNetworkRate.TabIndex = 3
        Me.DataGridViewNetworkRate.Tag = "Double Click for Address Info"
        '
        'Column32
        '
        Me.Column32.HeaderText = "Time"
        Me.Column32.Name = "Column32"
        Me.Column32.ReadOnly = True
        Me.Column32.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column32.Visible = False
        Me.Column32.Width = 36
        '
        'Column35
        '
        Me.Column35.HeaderText = "Last"
        Me.Column35.Name = "Column35"
        Me.Column35.ReadOnly = True
        Me.Column35.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column35.Width = 33
        '
        'Column49
        '
        Me.Column49.HeaderText = "Address"
        Me.Column49.Name = "Column49"
        Me.Column49.ReadOnly = True
        Me.Column49.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column49.Width = 51
        '
        'Column36
        '
        Me.Column36.HeaderText = "Rx Pkts"
        Me.Column36.Name = "Column36"
        Me.Column36.ReadOnly = True
        Me.Column36.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column36.Width = 50
        '
        'Column34
        '
        Me.Column34.HeaderText = "Rx Rate"
        Me.Column34.Name = "Column34"
        Me.Column34.ReadOnly = True
        Me.Column34.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column34.Width = 52
        '
        'Column37
        '
        Me.Column37.HeaderText = "Tx Pkts"
        Me.Column37.Name = "Column37"
        Me.Column37.ReadOnly = True
        Me.Column37.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column37.Width = 49
        '
        'Column33
        '
        Me.Column33.HeaderText = "Tx Rate"
        Me.Column33.Name = "Column33"
        Me.Column33.ReadOnly = True
        Me.Column33.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column33.Width = 51
        '
        'ListBoxNetwork
        '
        Me.ListBoxNetwork.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBoxNetwork.FormattingEnabled = True
        Me.ListBoxNetwork.HorizontalScrollbar = True
        Me.ListBoxNetwork.Location = New System.Drawing.Point(8, 116)
        Me.ListBoxNetwork.Name = "ListBoxNetwork"
        Me.ListBoxNetwork.Size = New System.Drawing.Size(267, 225)
        Me.ListBoxNetwork.TabIndex = 2
        '
        'DataGridViewNetworkStatus
        '
        Me.DataGridViewNetworkStatus.AllowUserToAddRows = False
        Me.DataGridViewNetworkStatus.AllowUserToDeleteRows = False
        Me.DataGridViewNetworkStatus.AllowUserToResizeColumns = False
        Me.DataGridViewNetworkStatus.AllowUserToResizeRows = False
        Me.DataGridViewNetworkStatus.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewNetworkStatus.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewNetworkStatus.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewNetworkStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewNetworkStatus.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column22, Me.Column31, Me.Column66})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewNetworkStatus.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewNetworkStatus.Location = New System.Drawing.Point(8, 13)
        Me.DataGridViewNetworkStatus.MultiSelect = False
        Me.DataGridViewNetworkStatus.Name = "DataGridViewNetworkStatus"
        Me.DataGridViewNetworkStatus.ReadOnly = True
        Me.DataGridViewNetworkStatus.RowHeadersVisible = False
        Me.DataGridViewNetworkStatus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewNetworkStatus.ShowCellErrors = False
        Me.DataGridViewNetworkStatus.ShowCellToolTips = False
        Me.DataGridViewNetworkStatus.ShowEditingIcon = False
        Me.DataGridViewNetworkStatus.ShowRowErrors = False
        Me.DataGridViewNetworkStatus.Size = New System.Drawing.Size(267, 56)
        Me.DataGridViewNetworkStatus.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.HeaderText = "Status"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 43
        '
        'Column22
        '
        Me.Column22.HeaderText = "Address"
        Me.Column22.Name = "Column22"
        Me.Column22.ReadOnly = True
        Me.Column22.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column22.Width = 51
        '
        'Column31
        '
        Me.Column31.HeaderText = "Gateway"
        Me.Column31.Name = "Column31"
        Me.Column31.ReadOnly = True
        Me.Column31.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column31.Width = 55
        '
        'Column66
        '
        Me.Column66.HeaderText = "Expires"
        Me.Column66.Name = "Column66"
        Me.Column66.ReadOnly = True
        Me.Column66.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column66.Width = 47
        '
        'TabPageVpn
        '
        Me.TabPageVpn.Controls.Add(Me.DataGridViewVpnServer)
        Me.TabPageVpn.Controls.Add(Me.GroupBoxVpnControl)
        Me.TabPageVpn.Controls.Add(Me.GroupBoxVpnSettings)
        Me.TabPageVpn.Controls.Add(Me.DataGridViewVpnRate)
        Me.TabPageVpn.Location = New System.Drawing.Point(4, 22)
        Me.TabPageVpn.Name = "TabPageVpn"
        Me.TabPageVpn.Size = New System.Drawing.Size(646, 416)
        Me.TabPageVpn.TabIndex = 9
        Me.TabPageVpn.Text = "VPN"
        Me.TabPageVpn.UseVisualStyleBackColor = True
        '
        'DataGridViewVpnServer
        '
        Me.DataGridViewVpnServer.AllowUserToResizeColumns = False
        Me.DataGridViewVpnServer.AllowUserToResizeRows = False
        Me.DataGridViewVpnServer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewVpnServer.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewVpnServer.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewVpnServer.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewVpnServer.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column74, Me.Column75, Me.Column76})
        Me.DataGridViewVpnServer.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewVpnServer.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewVpnServer.Location = New System.Drawing.Point(8, 263)
        Me.DataGridViewVpnServer.MultiSelect = False
        Me.DataGridViewVpnServer.Name = "DataGridViewVpnServer"
        Me.DataGridViewVpnServer.ShowCellToolTips = False
        Me.DataGridViewVpnServer.Size = New System.Drawing.Size(313, 137)
        Me.DataGridViewVpnServer.TabIndex = 17
        Me.DataGridViewVpnServer.Tag = "Double Click to Connect to Select Server"
        '
        'Column74
        '
        Me.Column74.HeaderText = "Server"
        Me.Column74.Name = "Column74"
        Me.Column74.Width = 63
        '
        'Column75
        '
        Me.Column75.HeaderText = "Location"
        Me.Column75.Name = "Column75"
        Me.Column75.Width = 73
        '
        'Column76
        '
        Me.Column76.HeaderText = "Delay"
        Me.Column76.Name = "Column76"
        Me.Column76.ReadOnly = True
        Me.Column76.ToolTipText = "Click to Get Delay"
        Me.Column76.Width = 59
        '
        'GroupBoxVpnControl
        '
        Me.GroupBoxVpnControl.Controls.Add(Me.ButtonVpnCheck)
        Me.GroupBoxVpnControl.Controls.Add(Me.Label24)
        Me.GroupBoxVpnControl.Controls.Add(Me.LabelVpnStatus)
        Me.GroupBoxVpnControl.Controls.Add(Me.ButtonVpnInstall)
        Me.GroupBoxVpnControl.Controls.Add(Me.ButtonVpnUninstall)
        Me.GroupBoxVpnControl.Location = New System.Drawing.Point(8, 14)
        Me.GroupBoxVpnControl.Name = "GroupBoxVpnControl"
        Me.GroupBoxVpnControl.Size = New System.Drawing.Size(313, 83)
        Me.GroupBoxVpnControl.TabIndex = 16
        Me.GroupBoxVpnControl.TabStop = False
        Me.GroupBoxVpnControl.Text = "Control"
        '
        'ButtonVpnCheck
        '
        Me.ButtonVpnCheck.Location = New System.Drawing.Point(248, 47)
        Me.ButtonVpnCheck.Name = "ButtonVpnCheck"
        Me.ButtonVpnCheck.Size = New System.Drawing.Size(57, 22)
        Me.ButtonVpnCheck.TabIndex = 14
        Me.ButtonVpnCheck.Text = "Check"
        Me.ToolTipMain.SetToolTip(Me.ButtonVpnCheck, "Check IP Location and Speed")
        Me.ButtonVpnCheck.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(15, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 13
        Me.Label24.Text = "Status:"
        '
        'LabelVpnStatus
        '
        Me.LabelVpnStatus.AutoSize = True
        Me.LabelVpnStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVpnStatus.Location = New System.Drawing.Point(61, 23)
        Me.LabelVpnStatus.Name = "LabelVpnStatus"
        Me.LabelVpnStatus.Size = New System.Drawing.Size(70, 16)
        Me.LabelVpnStatus.TabIndex = 12
        Me.LabelVpnStatus.Text = "Unknown"
        '
        'ButtonVpnInstall
        '
        Me.ButtonVpnInstall.Location = New System.Drawing.Point(154, 47)
        Me.ButtonVpnInstall.Name = "ButtonVpnInstall"
        Me.ButtonVpnInstall.Size = New System.Drawing.Size(59, 22)
        Me.ButtonVpnInstall.TabIndex = 4
        Me.ButtonVpnInstall.Text = "Connect"
        Me.ToolTipMain.SetToolTip(Me.ButtonVpnInstall, "Connect to VPN")
        Me.ButtonVpnInstall.UseVisualStyleBackColor = True
        '
        'ButtonVpnUninstall
        '
        Me.ButtonVpnUninstall.Location = New System.Drawing.Point(74, 47)
        Me.ButtonVpnUninstall.Name = "ButtonVpnUninstall"
        Me.ButtonVpnUninstall.Size = New System.Drawing.Size(74, 22)
        Me.ButtonVpnUninstall.TabIndex = 5
        Me.ButtonVpnUninstall.Text = "Disconnect"
        Me.ToolTipMain.SetToolTip(Me.ButtonVpnUninstall, "Disconnect from VPN")
        Me.ButtonVpnUninstall.UseVisualStyleBackColor = True
        '
        'GroupBoxVpnSettings
        '
        Me.GroupBoxVpnSettings.Controls.Add(Me.ComboBoxVpnName)
        Me.GroupBoxVpnSettings.Controls.Add(Me.ButtonVpnDelay)
        Me.GroupBoxVpnSettings.Controls.Add(Me.Label25)
        Me.GroupBoxVpnSettings.Controls.Add(Me.TextBoxVpnCheck)
        Me.GroupBoxVpnSettings.Controls.Add(Me.Label20)
        Me.GroupBoxVpnSettings.Controls.Add(Me.Label21)
        Me.GroupBoxVpnSettings.Controls.Add(Me.Label22)
        Me.GroupBoxVpnSettings.Controls.Add(Me.TextBoxVpnPassword)
        Me.GroupBoxVpnSettings.Controls.Add(Me.Label23)
        Me.GroupBoxVpnSettings.Controls.Add(Me.TextBoxVpnUser)
        Me.GroupBoxVpnSettings.Controls.Add(Me.TextBoxVpnServer)
        Me.GroupBoxVpnSettings.Location = New System.Drawing.Point(8, 103)
        Me.GroupBoxVpnSettings.Name = "GroupBoxVpnSettings"
        Me.GroupBoxVpnSettings.Size = New System.Drawing.Size(313, 154)
        Me.GroupBoxVpnSettings.TabIndex = 15
        Me.GroupBoxVpnSettings.TabStop = False
        Me.GroupBoxVpnSettings.Text = "Settings"
        '
        'ComboBoxVpnName
        '
        Me.ComboBoxVpnName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxVpnName.FormattingEnabled = True
        Me.ComboBoxVpnName.Items.AddRange(New Object() {"PureVPN-PPTP", "PureVPN-SSTP"})
        Me.ComboBoxVpnName.Location = New System.Drawing.Point(74, 18)
        Me.ComboBoxVpnName.Name = "ComboBoxVpnName"
        Me.ComboBoxVpnName.Size = New System.Drawing.Size(139, 21)
        Me.ComboBoxVpnName.TabIndex = 15
        '
        'ButtonVpnDelay
        '
        Me.ButtonVpnDelay.Location = New System.Drawing.Point(246, 17)
        Me.ButtonVpnDelay.Name = "ButtonVpnDelay"
        Me.ButtonVpnDelay.Size = New System.Drawing.Size(59, 22)
        Me.ButtonVpnDelay.TabIndex = 14
        Me.ButtonVpnDelay.Text = "Delay"
        Me.ToolTipMain.SetToolTip(Me.ButtonVpnDelay, "Get Server(s) Delay")
        Me.ButtonVpnDelay.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(15, 126)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 13)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Check:"
        '
        'TextBoxVpnCheck
        '
        Me.TextBoxVpnCheck.Location = New System.Drawing.Point(74, 123)
        Me.TextBoxVpnCheck.Name = "TextBoxVpnCheck"
        Me.TextBoxVpnCheck.Size = New System.Drawing.Size(231, 20)
        Me.TextBoxVpnCheck.TabIndex = 13
        Me.TextBoxVpnCheck.Text = "www.speedtest.net"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 74)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 13)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "User:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(16, 100)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Password:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(16, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(38, 13)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Name:"
        '
        'TextBoxVpnPassword
        '
        Me.TextBoxVpnPassword.Location = New System.Drawing.Point(74, 97)
        Me.TextBoxVpnPassword.Name = "TextBoxVpnPassword"
        Me.TextBoxVpnPassword.Size = New System.Drawing.Size(231, 20)
        Me.TextBoxVpnPassword.TabIndex = 11
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 48)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 13)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = "Server:"
        '
        'TextBoxVpnUser
        '
        Me.TextBoxVpnUser.Location = New System.Drawing.Point(74, 71)
        Me.TextBoxVpnUser.Name = "TextBoxVpnUser"
        Me.TextBoxVpnUser.Size = New System.Drawing.Size(231, 20)
        Me.TextBoxVpnUser.TabIndex = 10
        '
        'TextBoxVpnServer
        '
        Me.TextBoxVpnServer.Location = New System.Drawing.Point(74, 45)
        Me.TextBoxVpnServer.Name = "TextBoxVpnServer"
        Me.TextBoxVpnServer.Size = New System.Drawing.Size(231, 20)
        Me.TextBoxVpnServer.TabIndex = 9
        '
        'DataGridViewVpnRate
        '
        Me.DataGridViewVpnRate.AllowUserToAddRows = False
        Me.DataGridViewVpnRate.AllowUserToDeleteRows = False
        Me.DataGridViewVpnRate.AllowUserToResizeColumns = False
        Me.DataGridViewVpnRate.AllowUserToResizeRows = False
        Me.DataGridViewVpnRate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewVpnRate.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewVpnRate.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewVpnRate.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewVpnRate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewVpnRate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column68, Me.Column69, Me.Column70, Me.Column71, Me.Column72, Me.Column73})
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewVpnRate.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewVpnRate.Location = New System.Drawing.Point(339, 14)
        Me.DataGridViewVpnRate.MultiSelect = False
        Me.DataGridViewVpnRate.Name = "DataGridViewVpnRate"
        Me.DataGridViewVpnRate.ReadOnly = True
        Me.DataGridViewVpnRate.RowHeadersVisible = False
        Me.DataGridViewVpnRate.ShowCellErrors = False
        Me.DataGridViewVpnRate.ShowCellToolTips = False
        Me.DataGridViewVpnRate.ShowEditingIcon = False
        Me.DataGridViewVpnRate.ShowRowErrors = False
        Me.DataGridViewVpnRate.Size = New System.Drawing.Size(299, 385)
        Me.DataGridViewVpnRate.TabIndex = 14
        Me.DataGridViewVpnRate.Tag = "VPN Traffic"
        '
        'Column68
        '
        Me.Column68.HeaderText = "Time"
        Me.Column68.Name = "Column68"
        Me.Column68.ReadOnly = True
        Me.Column68.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column68.Visible = False
        Me.Column68.Width = 36
        '
        'Column69
        '
        Me.Column69.HeaderText = "Last"
        Me.Column69.Name = "Column69"
        Me.Column69.ReadOnly = True
        Me.Column69.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column69.Width = 33
        '
        'Column70
        '
        Me.Column70.HeaderText = "Rx Pkts"
        Me.Column70.Name = "Column70"
        Me.Column70.ReadOnly = True
        Me.Column70.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column70.Width = 50
        '
        'Column71
        '
        Me.Column71.HeaderText = "Rx Rate"
        Me.Column71.Name = "Column71"
        Me.Column71.ReadOnly = True
        Me.Column71.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column71.Width = 52
        '
        'Column72
        '
        Me.Column72.HeaderText = "Tx Pkts"
        Me.Column72.Name = "Column72"
        Me.Column72.ReadOnly = True
        Me.Column72.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column72.Width = 49
        '
        'Column73
        '
        Me.Column73.HeaderText = "Tx Rate"
        Me.Column73.Name = "Column73"
        Me.Column73.ReadOnly = True
        Me.Column73.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column73.Width = 51
        '
        'TabPageInternet
        '
        Me.TabPageInternet.Controls.Add(Me.ButtonInternetStop)
        Me.TabPageInternet.Controls.Add(Me.ButtonInternetRefresh)
        Me.TabPageInternet.Controls.Add(Me.CheckBoxInternetLogin)
        Me.TabPageInternet.Controls.Add(Me.Label17)
        Me.TabPageInternet.Controls.Add(Me.TextBoxInternetUrl)
        Me.TabPageInternet.Controls.Add(Me.ButtonInternetDefault)
        Me.TabPageInternet.Controls.Add(Me.WebBrowserInternet)
        Me.TabPageInternet.Location = New System.Drawing.Point(4, 22)
        Me.TabPageInternet.Name = "TabPageInternet"
        Me.TabPageInternet.Size = New System.Drawing.Size(646, 416)
        Me.TabPageInternet.TabIndex = 8
        Me.TabPageInternet.Text = "Internet"
        Me.TabPageInternet.UseVisualStyleBackColor = True
        '
        'ButtonInternetStop
        '
        Me.ButtonInternetStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInternetStop.AutoSize = True
        Me.ButtonInternetStop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonInternetStop.ImageIndex = 1
        Me.ButtonInternetStop.ImageList = Me.ImageListMain
        Me.ButtonInternetStop.Location = New System.Drawing.Point(423, 14)
        Me.ButtonInternetStop.Name = "ButtonInternetStop"
        Me.ButtonInternetStop.Size = New System.Drawing.Size(22, 22)
        Me.ButtonInternetStop.TabIndex = 9
        Me.ButtonInternetStop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonInternetStop.UseVisualStyleBackColor = True
        '
        'ImageListMain
        '
        Me.ImageListMain.ImageStream = CType(resources.GetObject("ImageListMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMain.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListMain.Images.SetKeyName(0, "sync.ico")
        Me.ImageListMain.Images.SetKeyName(1, "stop 2.ico")
        '
        'ButtonInternetRefresh
        '
        Me.ButtonInternetRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInternetRefresh.AutoSize = True
        Me.ButtonInternetRefresh.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonInternetRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ButtonInternetRefresh.ImageIndex = 0
        Me.ButtonInternetRefresh.ImageList = Me.ImageListMain
        Me.ButtonInternetRefresh.Location = New System.Drawing.Point(395, 14)
        Me.ButtonInternetRefresh.Name = "ButtonInternetRefresh"
        Me.ButtonInternetRefresh.Size = New System.Drawing.Size(22, 22)
        Me.ButtonInternetRefresh.TabIndex = 8
        Me.ButtonInternetRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonInternetRefresh.UseVisualStyleBackColor = True
        '
        'CheckBoxInternetLogin
        '
        Me.CheckBoxInternetLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxInternetLogin.AutoSize = True
        Me.CheckBoxInternetLogin.Checked = True
        Me.CheckBoxInternetLogin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxInternetLogin.Location = New System.Drawing.Point(519, 18)
        Me.CheckBoxInternetLogin.Name = "CheckBoxInternetLogin"
        Me.CheckBoxInternetLogin.Size = New System.Drawing.Size(52, 17)
        Me.CheckBoxInternetLogin.TabIndex = 7
        Me.CheckBoxInternetLogin.Text = "Login"
        Me.ToolTipMain.SetToolTip(Me.CheckBoxInternetLogin, "Automatic Login for Blocked Internet")
        Me.CheckBoxInternetLogin.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(11, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(23, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Url:"
        '
        'TextBoxInternetUrl
        '
        Me.TextBoxInternetUrl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxInternetUrl.Location = New System.Drawing.Point(40, 16)
        Me.TextBoxInternetUrl.Name = "TextBoxInternetUrl"
        Me.TextBoxInternetUrl.Size = New System.Drawing.Size(350, 20)
        Me.TextBoxInternetUrl.TabIndex = 2
        Me.TextBoxInternetUrl.Text = "http://www.google.com"
        '
        'ButtonInternetDefault
        '
        Me.ButtonInternetDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInternetDefault.AutoSize = True
        Me.ButtonInternetDefault.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonInternetDefault.Location = New System.Drawing.Point(587, 14)
        Me.ButtonInternetDefault.Name = "ButtonInternetDefault"
        Me.ButtonInternetDefault.Size = New System.Drawing.Size(51, 23)
        Me.ButtonInternetDefault.TabIndex = 1
        Me.ButtonInternetDefault.Text = "Default"
        Me.ButtonInternetDefault.UseVisualStyleBackColor = True
        '
        'WebBrowserInternet
        '
        Me.WebBrowserInternet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowserInternet.Location = New System.Drawing.Point(8, 46)
        Me.WebBrowserInternet.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserInternet.Name = "WebBrowserInternet"
        Me.WebBrowserInternet.Size = New System.Drawing.Size(630, 356)
        Me.WebBrowserInternet.TabIndex = 0
        '
        'TabPageOptions
        '
        Me.TabPageOptions.Controls.Add(Me.GroupBox12)
        Me.TabPageOptions.Controls.Add(Me.GroupBox11)
        Me.TabPageOptions.Controls.Add(Me.GroupBox10)
        Me.TabPageOptions.Controls.Add(Me.GroupBox3)
        Me.TabPageOptions.Location = New System.Drawing.Point(4, 22)
        Me.TabPageOptions.Name = "TabPageOptions"
        Me.TabPageOptions.Size = New System.Drawing.Size(646, 416)
        Me.TabPageOptions.TabIndex = 10
        Me.TabPageOptions.Text = "Options"
        Me.TabPageOptions.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.VScrollBarWlanMacVender)
        Me.GroupBox12.Controls.Add(Me.VScrollBarWlanMac)
        Me.GroupBox12.Controls.Add(Me.MaskedTextBoxWlanMac)
        Me.GroupBox12.Controls.Add(Me.ButtonWlanMacSet)
        Me.GroupBox12.Controls.Add(Me.ComboBoxWlanMac)
        Me.GroupBox12.Controls.Add(Me.Label30)
        Me.GroupBox12.Controls.Add(Me.Label29)
        Me.GroupBox12.Controls.Add(Me.TextBoxWlanMacDefault)
        Me.GroupBox12.Controls.Add(Me.LabelWlanMac)
        Me.GroupBox12.Location = New System.Drawing.Point(14, 224)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(446, 69)
        Me.GroupBox12.TabIndex = 10
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Wireless MAC Address"
        '
        'VScrollBarWlanMacVender
        '
        Me.VScrollBarWlanMacVender.LargeChange = 1
        Me.VScrollBarWlanMacVender.Location = New System.Drawing.Point(238, 30)
        Me.VScrollBarWlanMacVender.Minimum = -100
        Me.VScrollBarWlanMacVender.Name = "VScrollBarWlanMacVender"
        Me.VScrollBarWlanMacVender.Size = New System.Drawing.Size(20, 24)
        Me.VScrollBarWlanMacVender.TabIndex = 12
        Me.ToolTipMain.SetToolTip(Me.VScrollBarWlanMacVender, "Increment Select MAC Vender")
        '
        'VScrollBarWlanMac
        '
        Me.VScrollBarWlanMac.LargeChange = 1
        Me.VScrollBarWlanMac.Location = New System.Drawing.Point(117, 30)
        Me.VScrollBarWlanMac.Minimum = -100
        Me.VScrollBarWlanMac.Name = "VScrollBarWlanMac"
        Me.VScrollBarWlanMac.Size = New System.Drawing.Size(21, 24)
        Me.VScrollBarWlanMac.TabIndex = 9
        Me.ToolTipMain.SetToolTip(Me.VScrollBarWlanMac, "Increment Select MAC")
        '
        'MaskedTextBoxWlanMac
        '
        Me.MaskedTextBoxWlanMac.AllowPromptAsInput = False
        Me.MaskedTextBoxWlanMac.AsciiOnly = True
        Me.MaskedTextBoxWlanMac.BeepOnError = True
        Me.MaskedTextBoxWlanMac.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MaskedTextBoxWlanMac.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.MaskedTextBoxWlanMac.Location = New System.Drawing.Point(17, 32)
        Me.MaskedTextBoxWlanMac.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MaskedTextBoxWlanMac.Mask = "AA:AA:AA:AA:AA:AA"
        Me.MaskedTextBoxWlanMac.Name = "MaskedTextBoxWlanMac"
        Me.MaskedTextBoxWlanMac.RejectInputOnFirstFailure = True
        Me.MaskedTextBoxWlanMac.ShortcutsEnabled = False
        Me.MaskedTextBoxWlanMac.Size = New System.Drawing.Size(98, 20)
        Me.MaskedTextBoxWlanMac.TabIndex = 11
        '
        'ButtonWlanMacSet
        '
        Me.ButtonWlanMacSet.AutoSize = True
        Me.ButtonWlanMacSet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonWlanMacSet.Location = New System.Drawing.Point(401, 30)
        Me.ButtonWlanMacSet.Name = "ButtonWlanMacSet"
        Me.ButtonWlanMacSet.Size = New System.Drawing.Size(33, 23)
        Me.ButtonWlanMacSet.TabIndex = 6
        Me.ButtonWlanMacSet.Text = "Set"
        Me.ToolTipMain.SetToolTip(Me.ButtonWlanMacSet, "Set Wireless MAC" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Setting the MAC will cancel any connection" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.ButtonWlanMacSet.UseVisualStyleBackColor = True
        '
        'ComboBoxWlanMac
        '
        Me.ComboBoxWlanMac.FormattingEnabled = True
        Me.ComboBoxWlanMac.Location = New System.Drawing.Point(153, 30)
        Me.ComboBoxWlanMac.Name = "ComboBoxWlanMac"
        Me.ComboBoxWlanMac.Size = New System.Drawing.Size(82, 21)
        Me.ComboBoxWlanMac.TabIndex = 5
        Me.ToolTipMain.SetToolTip(Me.ComboBoxWlanMac, "MAC Vender" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to Select Vender portion of MAC")
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(178, 15)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(41, 13)
        Me.Label30.TabIndex = 4
        Me.Label30.Text = "Vender"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(307, 15)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 13)
        Me.Label29.TabIndex = 3
        Me.Label29.Text = "Default"
        '
        'TextBoxWlanMacDefault
        '
        Me.TextBoxWlanMacDefault.Location = New System.Drawing.Point(271, 32)
        Me.TextBoxWlanMacDefault.Name = "TextBoxWlanMacDefault"
        Me.TextBoxWlanMacDefault.ReadOnly = True
        Me.TextBoxWlanMacDefault.Size = New System.Drawing.Size(109, 20)
        Me.TextBoxWlanMacDefault.TabIndex = 2
        Me.ToolTipMain.SetToolTip(Me.TextBoxWlanMacDefault, "Click to Select Default MAC Address")
        '
        'LabelWlanMac
        '
        Me.LabelWlanMac.AutoSize = True
        Me.LabelWlanMac.Location = New System.Drawing.Point(47, 16)
        Me.LabelWlanMac.Name = "LabelWlanMac"
        Me.LabelWlanMac.Size = New System.Drawing.Size(41, 13)
        Me.LabelWlanMac.TabIndex = 1
        Me.LabelWlanMac.Text = "Current"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.ButtonRecommend)
        Me.GroupBox11.Controls.Add(Me.DataGridViewRecommend)
        Me.GroupBox11.Location = New System.Drawing.Point(14, 118)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(397, 93)
        Me.GroupBox11.TabIndex = 9
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Recommend"
        '
        'ButtonRecommend
        '
        Me.ButtonRecommend.AutoSize = True
        Me.ButtonRecommend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonRecommend.Location = New System.Drawing.Point(325, 19)
        Me.ButtonRecommend.Name = "ButtonRecommend"
        Me.ButtonRecommend.Size = New System.Drawing.Size(51, 23)
        Me.ButtonRecommend.TabIndex = 3
        Me.ButtonRecommend.Text = "Default"
        Me.ToolTipMain.SetToolTip(Me.ButtonRecommend, "Set Default Values:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Setting the values will cancel " & _
                "any connection")
        Me.ButtonRecommend.UseVisualStyleBackColor = True
        '
        'DataGridViewRecommend
        '
        Me.DataGridViewRecommend.AllowUserToAddRows = False
        Me.DataGridViewRecommend.AllowUserToDeleteRows = False
        Me.DataGridViewRecommend.AllowUserToResizeColumns = False
        Me.DataGridViewRecommend.AllowUserToResizeRows = False
        Me.DataGridViewRecommend.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewRecommend.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewRecommend.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewRecommend.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRecommend.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewRecommend.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewRecommend.Location = New System.Drawing.Point(6, 19)
        Me.DataGridViewRecommend.MultiSelect = False
        Me.DataGridViewRecommend.Name = "DataGridViewRecommend"
        Me.DataGridViewRecommend.ReadOnly = True
        Me.DataGridViewRecommend.RowHeadersVisible = False
        Me.DataGridViewRecommend.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewRecommend.ShowCellErrors = False
        Me.DataGridViewRecommend.ShowCellToolTips = False
        Me.DataGridViewRecommend.ShowEditingIcon = False
        Me.DataGridViewRecommend.ShowRowErrors = False
        Me.DataGridViewRecommend.Size = New System.Drawing.Size(296, 64)
        Me.DataGridViewRecommend.TabIndex = 2
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Channel Width"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 75
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Protocol"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 52
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Distance"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 55
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Station Roaming"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn9.Width = 82
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.ButtonDnsCheck)
        Me.GroupBox10.Controls.Add(Me.Label27)
        Me.GroupBox10.Controls.Add(Me.ComboBoxDnsServer)
        Me.GroupBox10.Controls.Add(Me.ButtonDnsSet)
        Me.GroupBox10.Controls.Add(Me.TextBoxDnsServer)
        Me.GroupBox10.Location = New System.Drawing.Point(14, 307)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(397, 85)
        Me.GroupBox10.TabIndex = 8
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Domain Name System (DNS)"
        '
        'ButtonDnsCheck
        '
        Me.ButtonDnsCheck.AutoSize = True
        Me.ButtonDnsCheck.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonDnsCheck.Location = New System.Drawing.Point(332, 52)
        Me.ButtonDnsCheck.Name = "ButtonDnsCheck"
        Me.ButtonDnsCheck.Size = New System.Drawing.Size(48, 23)
        Me.ButtonDnsCheck.TabIndex = 8
        Me.ButtonDnsCheck.Text = "Check"
        Me.ToolTipMain.SetToolTip(Me.ButtonDnsCheck, "Check DNS sever via OpenDSN website")
        Me.ButtonDnsCheck.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(30, 30)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(41, 13)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "Server:"
        '
        'ComboBoxDnsServer
        '
        Me.ComboBoxDnsServer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDnsServer.FormattingEnabled = True
        Me.ComboBoxDnsServer.Items.AddRange(New Object() {"Default", "Google", "OpenDSN", "Other"})
        Me.ComboBoxDnsServer.Location = New System.Drawing.Point(77, 27)
        Me.ComboBoxDnsServer.Name = "ComboBoxDnsServer"
        Me.ComboBoxDnsServer.Size = New System.Drawing.Size(83, 21)
        Me.ComboBoxDnsServer.TabIndex = 6
        '
        'ButtonDnsSet
        '
        Me.ButtonDnsSet.AutoSize = True
        Me.ButtonDnsSet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonDnsSet.Location = New System.Drawing.Point(332, 25)
        Me.ButtonDnsSet.Name = "ButtonDnsSet"
        Me.ButtonDnsSet.Size = New System.Drawing.Size(33, 23)
        Me.ButtonDnsSet.TabIndex = 5
        Me.ButtonDnsSet.Text = "Set"
        Me.ToolTipMain.SetToolTip(Me.ButtonDnsSet, "Set DNS Server (Experimental)")
        Me.ButtonDnsSet.UseVisualStyleBackColor = True
        '
        'TextBoxDnsServer
        '
        Me.TextBoxDnsServer.Location = New System.Drawing.Point(77, 54)
        Me.TextBoxDnsServer.Name = "TextBoxDnsServer"
        Me.TextBoxDnsServer.Size = New System.Drawing.Size(235, 20)
        Me.TextBoxDnsServer.TabIndex = 3
        Me.TextBoxDnsServer.Text = "208.67.222.222,208.67.220.220"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ButtonTxPower)
        Me.GroupBox3.Controls.Add(Me.DataGridViewTxPower)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(434, 98)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tx Power"
        '
        'ButtonTxPower
        '
        Me.ButtonTxPower.AutoSize = True
        Me.ButtonTxPower.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonTxPower.Location = New System.Drawing.Point(383, 19)
        Me.ButtonTxPower.Name = "ButtonTxPower"
        Me.ButtonTxPower.Size = New System.Drawing.Size(33, 23)
        Me.ButtonTxPower.TabIndex = 2
        Me.ButtonTxPower.Text = "Set"
        Me.ToolTipMain.SetToolTip(Me.ButtonTxPower, "Prompt and Set Tx Power Level")
        Me.ButtonTxPower.UseVisualStyleBackColor = True
        '
        'DataGridViewTxPower
        '
        Me.DataGridViewTxPower.AllowUserToAddRows = False
        Me.DataGridViewTxPower.AllowUserToDeleteRows = False
        Me.DataGridViewTxPower.AllowUserToResizeColumns = False
        Me.DataGridViewTxPower.AllowUserToResizeRows = False
        Me.DataGridViewTxPower.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewTxPower.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTxPower.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTxPower.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewTxPower.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column63, Me.Column64, Me.Column56, Me.Column53, Me.Column55})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTxPower.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTxPower.Location = New System.Drawing.Point(6, 19)
        Me.DataGridViewTxPower.MultiSelect = False
        Me.DataGridViewTxPower.Name = "DataGridViewTxPower"
        Me.DataGridViewTxPower.ReadOnly = True
        Me.DataGridViewTxPower.RowHeadersVisible = False
        Me.DataGridViewTxPower.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewTxPower.ShowCellErrors = False
        Me.DataGridViewTxPower.ShowCellToolTips = False
        Me.DataGridViewTxPower.ShowEditingIcon = False
        Me.DataGridViewTxPower.ShowRowErrors = False
        Me.DataGridViewTxPower.Size = New System.Drawing.Size(364, 64)
        Me.DataGridViewTxPower.TabIndex = 1
        '
        'Column63
        '
        Me.Column63.HeaderText = "Tx Power Mode"
        Me.Column63.Name = "Column63"
        Me.Column63.ReadOnly = True
        Me.Column63.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column63.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column63.Width = 79
        '
        'Column64
        '
        Me.Column64.HeaderText = "Tx Power"
        Me.Column64.Name = "Column64"
        Me.Column64.ReadOnly = True
        Me.Column64.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column64.Width = 52
        '
        'Column56
        '
        Me.Column56.HeaderText = "Freq Mode"
        Me.Column56.Name = "Column56"
        Me.Column56.ReadOnly = True
        Me.Column56.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column56.Width = 58
        '
        'Column53
        '
        Me.Column53.HeaderText = "Country"
        Me.Column53.Name = "Column53"
        Me.Column53.ReadOnly = True
        Me.Column53.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column53.Width = 49
        '
        'Column55
        '
        Me.Column55.HeaderText = "Ant Gain"
        Me.Column55.Name = "Column55"
        Me.Column55.ReadOnly = True
        Me.Column55.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column55.Width = 49
        '
        'TabPageSystem
        '
        Me.TabPageSystem.Controls.Add(Me.GroupBox6)
        Me.TabPageSystem.Controls.Add(Me.GroupBox5)
        Me.TabPageSystem.Controls.Add(Me.GroupBox2)
        Me.TabPageSystem.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSystem.Name = "TabPageSystem"
        Me.TabPageSystem.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPageSystem.Size = New System.Drawing.Size(646, 416)
        Me.TabPageSystem.TabIndex = 2
        Me.TabPageSystem.Text = "System"
        Me.TabPageSystem.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.DataGridViewInternetPassword)
        Me.GroupBox6.Location = New System.Drawing.Point(14, 263)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(624, 147)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Internet Password"
        '
        'DataGridViewInternetPassword
        '
        Me.DataGridViewInternetPassword.AllowUserToResizeColumns = False
        Me.DataGridViewInternetPassword.AllowUserToResizeRows = False
        Me.DataGridViewInternetPassword.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewInternetPassword.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewInternetPassword.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewInternetPassword.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewInternetPassword.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column59, Me.Column54, Me.Column57, Me.Column58})
        Me.DataGridViewInternetPassword.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewInternetPassword.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewInternetPassword.Location = New System.Drawing.Point(6, 19)
        Me.DataGridViewInternetPassword.Name = "DataGridViewInternetPassword"
        Me.DataGridViewInternetPassword.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewInternetPassword.ShowCellToolTips = False
        Me.DataGridViewInternetPassword.Size = New System.Drawing.Size(612, 122)
        Me.DataGridViewInternetPassword.TabIndex = 1
        Me.DataGridViewInternetPassword.Tag = ""
        '
        'Column59
        '
        Me.Column59.HeaderText = "Ssid"
        Me.Column59.Name = "Column59"
        Me.Column59.Width = 52
        '
        'Column54
        '
        Me.Column54.HeaderText = "Url"
        Me.Column54.Name = "Column54"
        Me.Column54.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column54.Width = 26
        '
        'Column57
        '
        Me.Column57.HeaderText = "User"
        Me.Column57.Name = "Column57"
        Me.Column57.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column57.Width = 35
        '
        'Column58
        '
        Me.Column58.HeaderText = "Password"
        Me.Column58.Name = "Column58"
        Me.Column58.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column58.Width = 59
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.DataGridViewWirelessPassword)
        Me.GroupBox5.Location = New System.Drawing.Point(16, 92)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(624, 165)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Wireless Password"
        '
        'DataGridViewWirelessPassword
        '
        Me.DataGridViewWirelessPassword.AllowUserToResizeColumns = False
        Me.DataGridViewWirelessPassword.AllowUserToResizeRows = False
        Me.DataGridViewWirelessPassword.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewWirelessPassword.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewWirelessPassword.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewWirelessPassword.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewWirelessPassword.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column29, Me.Column30})
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewWirelessPassword.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewWirelessPassword.Location = New System.Drawing.Point(6, 17)
        Me.DataGridViewWirelessPassword.Name = "DataGridViewWirelessPassword"
        Me.DataGridViewWirelessPassword.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewWirelessPassword.ShowCellToolTips = False
        Me.DataGridViewWirelessPassword.Size = New System.Drawing.Size(612, 142)
        Me.DataGridViewWirelessPassword.TabIndex = 1
        Me.DataGridViewWirelessPassword.Tag = ""
        '
        'Column29
        '
        Me.Column29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column29.HeaderText = "Ssid"
        Me.Column29.Name = "Column29"
        Me.Column29.Width = 52
        '
        'Column30
        '
        Me.Column30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column30.HeaderText = "Password"
        Me.Column30.Name = "Column30"
        Me.Column30.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column30.Width = 59
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridViewSystem)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 80)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "System"
        '
        'DataGridViewSystem
        '
        Me.DataGridViewSystem.AllowUserToAddRows = False
        Me.DataGridViewSystem.AllowUserToDeleteRows = False
        Me.DataGridViewSystem.AllowUserToResizeColumns = False
        Me.DataGridViewSystem.AllowUserToResizeRows = False
        Me.DataGridViewSystem.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewSystem.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewSystem.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewSystem.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewSystem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSystem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column27, Me.Column28})
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewSystem.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridViewSystem.Location = New System.Drawing.Point(6, 19)
        Me.DataGridViewSystem.MultiSelect = False
        Me.DataGridViewSystem.Name = "DataGridViewSystem"
        Me.DataGridViewSystem.ReadOnly = True
        Me.DataGridViewSystem.RowHeadersVisible = False
        Me.DataGridViewSystem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewSystem.ShowCellErrors = False
        Me.DataGridViewSystem.ShowCellToolTips = False
        Me.DataGridViewSystem.ShowEditingIcon = False
        Me.DataGridViewSystem.ShowRowErrors = False
        Me.DataGridViewSystem.Size = New System.Drawing.Size(148, 55)
        Me.DataGridViewSystem.TabIndex = 0
        '
        'Column3
        '
        Me.Column3.HeaderText = "Version"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 48
        '
        'Column27
        '
        Me.Column27.HeaderText = "Volts"
        Me.Column27.Name = "Column27"
        Me.Column27.ReadOnly = True
        Me.Column27.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column27.Width = 36
        '
        'Column28
        '
        Me.Column28.HeaderText = "Temp"
        Me.Column28.Name = "Column28"
        Me.Column28.ReadOnly = True
        Me.Column28.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column28.Width = 40
        '
        'TabPageSettings
        '
        Me.TabPageSettings.Controls.Add(Me.ButtonSettingsDefault)
        Me.TabPageSettings.Controls.Add(Me.GroupBoxSettingsSearch)
        Me.TabPageSettings.Controls.Add(Me.GroupBoxSettingsNetwork)
        Me.TabPageSettings.Controls.Add(Me.GroupBoxSettingsInterface)
        Me.TabPageSettings.Controls.Add(Me.GroupBoxSettingsScan)
        Me.TabPageSettings.Controls.Add(Me.GroupBoxSettingsConnect)
        Me.TabPageSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSettings.Name = "TabPageSettings"
        Me.TabPageSettings.Size = New System.Drawing.Size(646, 416)
        Me.TabPageSettings.TabIndex = 3
        Me.TabPageSettings.Text = "Settings"
        Me.TabPageSettings.UseVisualStyleBackColor = True
        '
        'ButtonSettingsDefault
        '
        Me.ButtonSettingsDefault.Location = New System.Drawing.Point(584, 28)
        Me.ButtonSettingsDefault.Name = "ButtonSettingsDefault"
        Me.ButtonSettingsDefault.Size = New System.Drawing.Size(54, 22)
        Me.ButtonSettingsDefault.TabIndex = 28
        Me.ButtonSettingsDefault.Text = "Default"
        Me.ToolTipMain.SetToolTip(Me.ButtonSettingsDefault, "Default Settings")
        Me.ButtonSettingsDefault.UseVisualStyleBackColor = True
        '
        'GroupBoxSettingsSearch
        '
        Me.GroupBoxSettingsSearch.Controls.Add(Me.Label16)
        Me.GroupBoxSettingsSearch.Controls.Add(Me.TextBoxSearchRevisit)
        Me.GroupBoxSettingsSearch.Controls.Add(Me.Label18)
        Me.GroupBoxSettingsSearch.Controls.Add(Me.TextBoxSearchTimeout)
        Me.GroupBoxSettingsSearch.Location = New System.Drawing.Point(8, 322)
        Me.GroupBoxSettingsSearch.Name = "GroupBoxSettingsSearch"
        Me.GroupBoxSettingsSearch.Size = New System.Drawing.Size(198, 78)
        Me.GroupBoxSettingsSearch.TabIndex = 27
        Me.GroupBoxSettingsSearch.TabStop = False
        Me.GroupBoxSettingsSearch.Text = "Search"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 13)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Revisit:"
        '
        'TextBoxSearchRevisit
        '
        Me.TextBoxSearchRevisit.Location = New System.Drawing.Point(67, 48)
        Me.TextBoxSearchRevisit.Name = "TextBoxSearchRevisit"
        Me.TextBoxSearchRevisit.Size = New System.Drawing.Size(36, 20)
        Me.TextBoxSearchRevisit.TabIndex = 6
        Me.TextBoxSearchRevisit.Tag = "Search Revisit"
        Me.TextBoxSearchRevisit.Text = "60"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(13, 27)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 13)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Timeout:"
        '
        'TextBoxSearchTimeout
        '
        Me.TextBoxSearchTimeout.Location = New System.Drawing.Point(67, 24)
        Me.TextBoxSearchTimeout.Name = "TextBoxSearchTimeout"
        Me.TextBoxSearchTimeout.Size = New System.Drawing.Size(36, 20)
        Me.TextBoxSearchTimeout.TabIndex = 4
        Me.TextBoxSearchTimeout.Tag = "Search Timeout"
        Me.TextBoxSearchTimeout.Text = "30"
        '
        'GroupBoxSettingsNetwork
        '
        Me.GroupBoxSettingsNetwork.Controls.Add(Me.TextBoxNetworkInfo)
        Me.GroupBoxSettingsNetwork.Controls.Add(Me.Label26)
        Me.GroupBoxSettingsNetwork.Controls.Add(Me.TextBoxNetworkTimeout)
        Me.GroupBoxSettingsNetwork.Controls.Add(Me.Label13)
        Me.GroupBoxSettingsNetwork.Controls.Add(Me.TextBoxNetworkUrl)
        Me.GroupBoxSettingsNetwork.Controls.Add(Me.Label12)
        Me.GroupBoxSettingsNetwork.Location = New System.Drawing.Point(7, 207)
        Me.GroupBoxSettingsNetwork.Name = "GroupBoxSettingsNetwork"
        Me.GroupBoxSettingsNetwork.Size = New System.Drawing.Size(199, 109)
        Me.GroupBoxSettingsNetwork.TabIndex = 26
        Me.GroupBoxSettingsNetwork.TabStop = False
        Me.GroupBoxSettingsNetwork.Text = "Network"
        '
        'TextBoxNetworkInfo
        '
        Me.TextBoxNetworkInfo.Location = New System.Drawing.Point(68, 78)
        Me.TextBoxNetworkInfo.Name = "TextBoxNetworkInfo"
        Me.TextBoxNetworkInfo.Size = New System.Drawing.Size(125, 20)
        Me.TextBoxNetworkInfo.TabIndex = 17
        Me.TextBoxNetworkInfo.Text = "www.findip-address.com"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(16, 81)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(28, 13)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "Info:"
        '
        'TextBoxNetworkTimeout
        '
        Me.TextBoxNetworkTimeout.Location = New System.Drawing.Point(70, 52)
        Me.TextBoxNetworkTimeout.Name = "TextBoxNetworkTimeout"
        Me.TextBoxNetworkTimeout.Size = New System.Drawing.Size(37, 20)
        Me.TextBoxNetworkTimeout.TabIndex = 15
        Me.TextBoxNetworkTimeout.Tag = "Network Timeout"
        Me.TextBoxNetworkTimeout.Text = "10"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(16, 55)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Timeout:"
        '
        'TextBoxNetworkUrl
        '
        Me.TextBoxNetworkUrl.Location = New System.Drawing.Point(70, 26)
        Me.TextBoxNetworkUrl.Name = "TextBoxNetworkUrl"
        Me.TextBoxNetworkUrl.Size = New System.Drawing.Size(123, 20)
        Me.TextBoxNetworkUrl.TabIndex = 13
        Me.TextBoxNetworkUrl.Text = "www.google.com"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Url:"
        '
        'GroupBoxSettingsInterface
        '
        Me.GroupBoxSettingsInterface.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxSettingsInterface.Controls.Add(Me.TextBoxTelnetHeight)
        Me.GroupBoxSettingsInterface.Controls.Add(Me.Label7)
        Me.GroupBoxSettingsInterface.Controls.Add(Me.TextBoxTelnetWidth)
        Me.GroupBoxSettingsInterface.Controls.Add(Me.Label6)
        Me.GroupBoxSettingsInterface.Controls.Add(Me.Label5)
        Me.GroupBoxSettingsInterface.Controls.Add(Me.ComboBoxInterface)
        Me.GroupBoxSettingsInterface.Location = New System.Drawing.Point(8, 77)
        Me.GroupBoxSettingsInterface.Name = "GroupBoxSettingsInterface"
        Me.GroupBoxSettingsInterface.Size = New System.Drawing.Size(198, 124)
        Me.GroupBoxSettingsInterface.TabIndex = 9
        Me.GroupBoxSettingsInterface.TabStop = False
        Me.GroupBoxSettingsInterface.Text = "Interface"
        '
        'TextBoxTelnetHeight
        '
        Me.TextBoxTelnetHeight.Location = New System.Drawing.Point(93, 93)
        Me.TextBoxTelnetHeight.Name = "TextBoxTelnetHeight"
        Me.TextBoxTelnetHeight.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxTelnetHeight.TabIndex = 13
        Me.TextBoxTelnetHeight.Tag = "Telnet Height"
        Me.TextBoxTelnetHeight.Text = "64"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Telnet Height:"
        '
        'TextBoxTelnetWidth
        '
        Me.TextBoxTelnetWidth.Location = New System.Drawing.Point(93, 67)
        Me.TextBoxTelnetWidth.Name = "TextBoxTelnetWidth"
        Me.TextBoxTelnetWidth.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxTelnetWidth.TabIndex = 11
        Me.TextBoxTelnetWidth.Tag = "Telnet Width"
        Me.TextBoxTelnetWidth.Text = "256"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Telnet Width:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 29)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Interface:"
        '
        'ComboBoxInterface
        '
        Me.ComboBoxInterface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxInterface.FormattingEnabled = True
        Me.ComboBoxInterface.Items.AddRange(New Object() {"Api", "Telnet"})
        Me.ComboBoxInterface.Location = New System.Drawing.Point(69, 26)
        Me.ComboBoxInterface.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ComboBoxInterface.Name = "ComboBoxInterface"
        Me.ComboBoxInterface.Size = New System.Drawing.Size(66, 21)
        Me.ComboBoxInterface.TabIndex = 8
        '
        'GroupBoxSettingsScan
        '
        Me.GroupBoxSettingsScan.Controls.Add(Me.ComboBoxScanSortOrder)
        Me.GroupBoxSettingsScan.Controls.Add(Me.Label11)
        Me.GroupBoxSettingsScan.Controls.Add(Me.TextBoxScanRounds)
        Me.GroupBoxSettingsScan.Controls.Add(Me.Label10)
        Me.GroupBoxSettingsScan.Controls.Add(Me.DataGridViewScanSort)
        Me.GroupBoxSettingsScan.Controls.Add(Me.TextBoxScanDuration)
        Me.GroupBoxSettingsScan.Controls.Add(Me.Label9)
        Me.GroupBoxSettingsScan.Controls.Add(Me.TextBoxScanForgetLast)
        Me.GroupBoxSettingsScan.Controls.Add(Me.Label8)
        Me.GroupBoxSettingsScan.Location = New System.Drawing.Point(225, 13)
        Me.GroupBoxSettingsScan.Name = "GroupBoxSettingsScan"
        Me.GroupBoxSettingsScan.Size = New System.Drawing.Size(342, 387)
        Me.GroupBoxSettingsScan.TabIndex = 1
        Me.GroupBoxSettingsScan.TabStop = False
        Me.GroupBoxSettingsScan.Text = "Scan"
        '
        'ComboBoxScanSortOrder
        '
        Me.ComboBoxScanSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxScanSortOrder.FormattingEnabled = True
        Me.ComboBoxScanSortOrder.Items.AddRange(New Object() {"Signal", "Ssid", "Channel", "Settings"})
        Me.ComboBoxScanSortOrder.Location = New System.Drawing.Point(145, 90)
        Me.ComboBoxScanSortOrder.Name = "ComboBoxScanSortOrder"
        Me.ComboBoxScanSortOrder.Size = New System.Drawing.Size(81, 21)
        Me.ComboBoxScanSortOrder.TabIndex = 26
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(27, 93)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 13)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Scan Data Sort Order:"
        '
        'TextBoxScanRounds
        '
        Me.TextBoxScanRounds.Location = New System.Drawing.Point(99, 47)
        Me.TextBoxScanRounds.Name = "TextBoxScanRounds"
        Me.TextBoxScanRounds.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxScanRounds.TabIndex = 24
        Me.TextBoxScanRounds.Tag = "Scan Rounds"
        Me.TextBoxScanRounds.Text = "1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Scan Rounds:"
        '
        'DataGridViewScanSort
        '
        Me.DataGridViewScanSort.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewScanSort.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewScanSort.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.DataGridViewScanSort.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewScanSort.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnScanSortColumn, Me.ColumnScanSortDirection})
        Me.DataGridViewScanSort.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewScanSort.DefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridViewScanSort.Location = New System.Drawing.Point(21, 118)
        Me.DataGridViewScanSort.Name = "DataGridViewScanSort"
        Me.DataGridViewScanSort.ShowCellToolTips = False
        Me.DataGridViewScanSort.Size = New System.Drawing.Size(307, 249)
        Me.DataGridViewScanSort.TabIndex = 22
        Me.DataGridViewScanSort.Tag = ""
        '
        'ColumnScanSortColumn
        '
        Me.ColumnScanSortColumn.HeaderText = "Column"
        Me.ColumnScanSortColumn.Name = "ColumnScanSortColumn"
        Me.ColumnScanSortColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnScanSortColumn.Width = 48
        '
        'ColumnScanSortDirection
        '
        Me.ColumnScanSortDirection.HeaderText = "Direction"
        Me.ColumnScanSortDirection.Name = "ColumnScanSortDirection"
        Me.ColumnScanSortDirection.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnScanSortDirection.Width = 55
        '
        'TextBoxScanDuration
        '
        Me.TextBoxScanDuration.Location = New System.Drawing.Point(99, 21)
        Me.TextBoxScanDuration.Name = "TextBoxScanDuration"
        Me.TextBoxScanDuration.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxScanDuration.TabIndex = 21
        Me.TextBoxScanDuration.Tag = "Scan Duration"
        Me.TextBoxScanDuration.Text = "10"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Scan Duration:"
        '
        'TextBoxScanForgetLast
        '
        Me.TextBoxScanForgetLast.Location = New System.Drawing.Point(252, 21)
        Me.TextBoxScanForgetLast.Name = "TextBoxScanForgetLast"
        Me.TextBoxScanForgetLast.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxScanForgetLast.TabIndex = 19
        Me.TextBoxScanForgetLast.Tag = "Scan Forget Last"
        Me.TextBoxScanForgetLast.Text = "120"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(155, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Scan Forget Last:"
        '
        'GroupBoxSettingsConnect
        '
        Me.GroupBoxSettingsConnect.Controls.Add(Me.TextBoxConnectTimeout)
        Me.GroupBoxSettingsConnect.Controls.Add(Me.Label4)
        Me.GroupBoxSettingsConnect.Location = New System.Drawing.Point(8, 13)
        Me.GroupBoxSettingsConnect.Name = "GroupBoxSettingsConnect"
        Me.GroupBoxSettingsConnect.Size = New System.Drawing.Size(198, 58)
        Me.GroupBoxSettingsConnect.TabIndex = 0
        Me.GroupBoxSettingsConnect.TabStop = False
        Me.GroupBoxSettingsConnect.Text = "Connect"
        '
        'TextBoxConnectTimeout
        '
        Me.TextBoxConnectTimeout.Location = New System.Drawing.Point(112, 24)
        Me.TextBoxConnectTimeout.Name = "TextBoxConnectTimeout"
        Me.TextBoxConnectTimeout.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxConnectTimeout.TabIndex = 7
        Me.TextBoxConnectTimeout.Tag = "Connect Timeout"
        Me.TextBoxConnectTimeout.Text = "20"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Connect Timeout:"
        '
        'TabPageLog
        '
        Me.TabPageLog.Controls.Add(Me.ButtonLogSystem)
        Me.TabPageLog.Controls.Add(Me.CheckBoxLogPause)
        Me.TabPageLog.Controls.Add(Me.Label14)
        Me.TabPageLog.Controls.Add(Me.ListBoxDebug)
        Me.TabPageLog.Controls.Add(Me.CheckBoxDebug)
        Me.TabPageLog.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLog.Name = "TabPageLog"
        Me.TabPageLog.Size = New System.Drawing.Size(646, 416)
        Me.TabPageLog.TabIndex = 5
        Me.TabPageLog.Text = "Log"
        Me.TabPageLog.UseVisualStyleBackColor = True
        '
        'ButtonLogSystem
        '
        Me.ButtonLogSystem.Location = New System.Drawing.Point(161, 16)
        Me.ButtonLogSystem.Name = "ButtonLogSystem"
        Me.ButtonLogSystem.Size = New System.Drawing.Size(57, 22)
        Me.ButtonLogSystem.TabIndex = 7
        Me.ButtonLogSystem.Text = "System"
        Me.ToolTipMain.SetToolTip(Me.ButtonLogSystem, "Display System Log")
        Me.ButtonLogSystem.UseVisualStyleBackColor = True
        '
        'CheckBoxLogPause
        '
        Me.CheckBoxLogPause.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxLogPause.AutoSize = True
        Me.CheckBoxLogPause.Location = New System.Drawing.Point(497, 20)
        Me.CheckBoxLogPause.Name = "CheckBoxLogPause"
        Me.CheckBoxLogPause.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxLogPause.TabIndex = 6
        Me.CheckBoxLogPause.Text = "Pause"
        Me.CheckBoxLogPause.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(69, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Process Log:"
        '
        'ListBoxDebug
        '
        Me.ListBoxDebug.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxDebug.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxDebug.FormattingEnabled = True
        Me.ListBoxDebug.HorizontalScrollbar = True
        Me.ListBoxDebug.Location = New System.Drawing.Point(8, 49)
        Me.ListBoxDebug.Name = "ListBoxDebug"
        Me.ListBoxDebug.ScrollAlwaysVisible = True
        Me.ListBoxDebug.Size = New System.Drawing.Size(630, 264)
        Me.ListBoxDebug.TabIndex = 0
        '
        'CheckBoxDebug
        '
        Me.CheckBoxDebug.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxDebug.AutoSize = True
        Me.CheckBoxDebug.Location = New System.Drawing.Point(571, 20)
        Me.CheckBoxDebug.Name = "CheckBoxDebug"
        Me.CheckBoxDebug.Size = New System.Drawing.Size(58, 17)
        Me.CheckBoxDebug.TabIndex = 4
        Me.CheckBoxDebug.Text = "Details"
        Me.CheckBoxDebug.UseVisualStyleBackColor = True
        '
        'TabPageAbout
        '
        Me.TabPageAbout.Controls.Add(Me.GroupBox9)
        Me.TabPageAbout.Controls.Add(Me.GroupBox8)
        Me.TabPageAbout.Controls.Add(Me.GroupBox7)
        Me.TabPageAbout.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAbout.Name = "TabPageAbout"
        Me.TabPageAbout.Size = New System.Drawing.Size(646, 416)
        Me.TabPageAbout.TabIndex = 7
        Me.TabPageAbout.Text = "About"
        Me.TabPageAbout.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ButtonAboutWebpage)
        Me.GroupBox9.Controls.Add(Me.ButtonAboutVersion)
        Me.GroupBox9.Location = New System.Drawing.Point(19, 298)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox9.Size = New System.Drawing.Size(171, 96)
        Me.GroupBox9.TabIndex = 7
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Help"
        '
        'ButtonAboutWebpage
        '
        Me.ButtonAboutWebpage.AutoSize = True
        Me.ButtonAboutWebpage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonAboutWebpage.Location = New System.Drawing.Point(14, 54)
        Me.ButtonAboutWebpage.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ButtonAboutWebpage.Name = "ButtonAboutWebpage"
        Me.ButtonAboutWebpage.Size = New System.Drawing.Size(64, 23)
        Me.ButtonAboutWebpage.TabIndex = 1
        Me.ButtonAboutWebpage.Text = "Webpage"
        Me.ButtonAboutWebpage.UseVisualStyleBackColor = True
        '
        'ButtonAboutVersion
        '
        Me.ButtonAboutVersion.AutoSize = True
        Me.ButtonAboutVersion.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonAboutVersion.Location = New System.Drawing.Point(16, 27)
        Me.ButtonAboutVersion.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ButtonAboutVersion.Name = "ButtonAboutVersion"
        Me.ButtonAboutVersion.Size = New System.Drawing.Size(126, 23)
        Me.ButtonAboutVersion.TabIndex = 0
        Me.ButtonAboutVersion.Text = "Check for New Version"
        Me.ButtonAboutVersion.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ListBoxAboutCopyright)
        Me.GroupBox8.Location = New System.Drawing.Point(279, 298)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox8.Size = New System.Drawing.Size(197, 110)
        Me.GroupBox8.TabIndex = 6
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Copyright 2017"
        '
        'ListBoxAboutCopyright
        '
        Me.ListBoxAboutCopyright.BackColor = System.Drawing.SystemColors.Control
        Me.ListBoxAboutCopyright.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxAboutCopyright.FormattingEnabled = True
        Me.ListBoxAboutCopyright.Items.AddRange(New Object() {"Sample Author", "S/V Sample Vessel", "www.sample-author.example/marine", "author@sample-author.example"})
        Me.ListBoxAboutCopyright.Location = New System.Drawing.Point(14, 27)
        Me.ListBoxAboutCopyright.Name = "ListBoxAboutCopyright"
        Me.ListBoxAboutCopyright.Size = New System.Drawing.Size(178, 52)
        Me.ListBoxAboutCopyright.TabIndex = 3
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ListBoxAboutDescription)
        Me.GroupBox7.Location = New System.Drawing.Point(19, 13)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox7.Size = New System.Drawing.Size(457, 270)
        Me.GroupBox7.TabIndex = 5
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Discription"
        '
        'ListBoxAboutDescription
        '
        Me.ListBoxAboutDescription.BackColor = System.Drawing.SystemColors.Control
        Me.ListBoxAboutDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxAboutDescription.FormattingEnabled = True
        Me.ListBoxAboutDescription.Items.AddRange(New Object() {"MikroTikAid - Version 1.0", "", "This application provides a simple interface to manage the dual band WIFI adaptor", "(aka CEP) capabilities of the MikroTik Metal 52 ac.  The features include:", "", "1) One sorted list of WIFI Access Points for both 2.4Ghz and 5Ghz bands", "2) Connect options using selected SSID, MAC or Channel", "3) Network and Internet status for connected Access Point:", vbTab & "Network - Local or Gateway", vbTab & "Internet - Ping, Blocked or OK", "4) Automatic search function across both bands for all public WIFIs with Internet access", "5) Change Tx Power level and other recommended settings", "6) Change Wireless MAC Address", "7) Password database for private Access Points", "8) VPN support with PureVPN", "", "The application has been tested with RouterOS version 6.48.1"})
        Me.ListBoxAboutDescription.Location = New System.Drawing.Point(14, 28)
        Me.ListBoxAboutDescription.Name = "ListBoxAboutDescription"
        Me.ListBoxAboutDescription.Size = New System.Drawing.Size(422, 221)
        Me.ListBoxAboutDescription.TabIndex = 4
        '
        'StatusStripMain
        '
        Me.StatusStripMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelSearch, Me.ToolStripStatusLabelState, Me.ToolStripStatusLabelStatus, Me.ToolStripStatusLabelInternet, Me.ToolStripStatusLabelVersion})
        Me.StatusStripMain.Location = New System.Drawing.Point(0, 444)
        Me.StatusStripMain.Name = "StatusStripMain"
        Me.StatusStripMain.ShowItemToolTips = True
        Me.StatusStripMain.Size = New System.Drawing.Size(654, 24)
        Me.StatusStripMain.TabIndex = 4
        '
        'ToolStripStatusLabelSearch
        '
        Me.ToolStripStatusLabelSearch.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelSearch.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.ToolStripStatusLabelSearch.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabelSearch.Name = "ToolStripStatusLabelSearch"
        Me.ToolStripStatusLabelSearch.Size = New System.Drawing.Size(66, 19)
        Me.ToolStripStatusLabelSearch.Text = "Searching"
        Me.ToolStripStatusLabelSearch.ToolTipText = "Stop Automatic Search"
        '
        'ToolStripStatusLabelState
        '
        Me.ToolStripStatusLabelState.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabelState.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelState.Name = "ToolStripStatusLabelState"
        Me.ToolStripStatusLabelState.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ToolStripStatusLabelState.Size = New System.Drawing.Size(41, 19)
        Me.ToolStripStatusLabelState.Text = "State"
        Me.ToolStripStatusLabelState.ToolTipText = "Wireless State"
        '
        'ToolStripStatusLabelStatus
        '
        Me.ToolStripStatusLabelStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelStatus.Name = "ToolStripStatusLabelStatus"
        Me.ToolStripStatusLabelStatus.Size = New System.Drawing.Size(43, 19)
        Me.ToolStripStatusLabelStatus.Text = "Status"
        Me.ToolStripStatusLabelStatus.ToolTipText = "Wireless Status"
        '
        'ToolStripStatusLabelInternet
        '
        Me.ToolStripStatusLabelInternet.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelInternet.Name = "ToolStripStatusLabelInternet"
        Me.ToolStripStatusLabelInternet.Size = New System.Drawing.Size(52, 19)
        Me.ToolStripStatusLabelInternet.Text = "Internet"
        Me.ToolStripStatusLabelInternet.ToolTipText = "Internet Status"
        '
        'ToolStripStatusLabelVersion
        '
        Me.ToolStripStatusLabelVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelVersion.Name = "ToolStripStatusLabelVersion"
        Me.ToolStripStatusLabelVersion.Size = New System.Drawing.Size(49, 19)
        Me.ToolStripStatusLabelVersion.Text = "Version"
        '
        'ToolTipMain
        '
        Me.ToolTipMain.UseAnimation = False
        Me.ToolTipMain.UseFading = False
        '
        'TimerStatus
        '
        Me.TimerStatus.Interval = 1000
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 468)
        Me.Controls.Add(Me.StatusStripMain)
        Me.Controls.Add(Me.TabControlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMain"
        Me.Text = "MikroTikAid"
        Me.TabControlMain.ResumeLayout(False)
        Me.TabPageLogon.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPageWireless.ResumeLayout(False)
        Me.GroupBoxConnect.ResumeLayout(False)
        Me.GroupBoxConnect.PerformLayout()
        CType(Me.DataGridViewConnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxScan.ResumeLayout(False)
        Me.GroupBoxScan.PerformLayout()
        CType(Me.DataGridViewScan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSearch.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        CType(Me.DataGridViewSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.TabPageNetwork.ResumeLayout(False)
        Me.TabPageNetwork.PerformLayout()
        CType(Me.DataGridViewNetworkRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewNetworkStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageVpn.ResumeLayout(False)
        CType(Me.DataGridViewVpnServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxVpnControl.ResumeLayout(False)
        Me.GroupBoxVpnControl.PerformLayout()
        Me.GroupBoxVpnSettings.ResumeLayout(False)
        Me.GroupBoxVpnSettings.PerformLayout()
        CType(Me.DataGridViewVpnRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageInternet.ResumeLayout(False)
        Me.TabPageInternet.PerformLayout()
        Me.TabPageOptions.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.DataGridViewRecommend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridViewTxPower, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSystem.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.DataGridViewInternetPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DataGridViewWirelessPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridViewSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSettings.ResumeLayout(False)
        Me.GroupBoxSettingsSearch.ResumeLayout(False)
        Me.GroupBoxSettingsSearch.PerformLayout()
        Me.GroupBoxSettingsNetwork.ResumeLayout(False)
        Me.GroupBoxSettingsNetwork.PerformLayout()
        Me.GroupBoxSettingsInterface.ResumeLayout(False)
        Me.GroupBoxSettingsInterface.PerformLayout()
        Me.GroupBoxSettingsScan.ResumeLayout(False)
        Me.GroupBoxSettingsScan.PerformLayout()
        CType(Me.DataGridViewScanSort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxSettingsConnect.ResumeLayout(False)
        Me.GroupBoxSettingsConnect.PerformLayout()
        Me.TabPageLog.ResumeLayout(False)
        Me.TabPageLog.PerformLayout()
        Me.TabPageAbout.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.StatusStripMain.ResumeLayout(False)
        Me.StatusStripMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
