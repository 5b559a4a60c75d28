Partial Class frmConfigure
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tabsConfigure = New System.Windows.Forms.TabControl()
        Me.tabAwardTracker = New System.Windows.Forms.TabPage()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.optShowSummariesYes = New Award_Tracker.ctrlRadioButton()
        Me.optShowSummariesNo = New Award_Tracker.ctrlRadioButton()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.optShowPrintIconYes = New Award_Tracker.ctrlRadioButton()
        Me.optShowPrintIconNo = New Award_Tracker.ctrlRadioButton()
        Me.groupBrowser = New System.Windows.Forms.GroupBox()
        Me.optWebBrowserDefault = New Award_Tracker.ctrlRadioButton()
        Me.optWebBrowserAwardTracker = New Award_Tracker.ctrlRadioButton()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.textDefaultOperator = New System.Windows.Forms.TextBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.optCSVQuoteNo = New Award_Tracker.ctrlRadioButton()
        Me.optCSVQuoteYes = New Award_Tracker.ctrlRadioButton()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.optCSVPipe = New Award_Tracker.ctrlRadioButton()
        Me.optCSVTab = New Award_Tracker.ctrlRadioButton()
        Me.optCSVComma = New Award_Tracker.ctrlRadioButton()
        Me.groupOperator = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtOpCountry = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtOpZip = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtOpState = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtOpCity = New System.Windows.Forms.TextBox()
        Me.txtOpAddress1 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtDebugEmail = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDebugCall = New System.Windows.Forms.TextBox()
        Me.groupQTHCity = New System.Windows.Forms.GroupBox()
        Me.radioHRNqthCityNo = New Award_Tracker.ctrlRadioButton()
        Me.radioHRNqthCityYes = New Award_Tracker.ctrlRadioButton()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.radioFmtFreqMhz = New Award_Tracker.ctrlRadioButton()
        Me.radioFmtFreqKhz = New Award_Tracker.ctrlRadioButton()
        Me.radioFmtFreqSource = New Award_Tracker.ctrlRadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.optBandtoFreqNo = New Award_Tracker.ctrlRadioButton()
        Me.optBandtoFreqYes = New Award_Tracker.ctrlRadioButton()
        Me.groupPowerSetting = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.textAssumePowerAmt = New System.Windows.Forms.TextBox()
        Me.optAssumePowerNo = New Award_Tracker.ctrlRadioButton()
        Me.optAssumePowerYes = New Award_Tracker.ctrlRadioButton()
        Me.groupUpdate = New System.Windows.Forms.GroupBox()
        Me.optUpdateNo = New Award_Tracker.ctrlRadioButton()
        Me.optUpdateYes = New Award_Tracker.ctrlRadioButton()
        Me.groupDebug = New System.Windows.Forms.GroupBox()
        Me.optDebugNo = New Award_Tracker.ctrlRadioButton()
        Me.optDebugYes = New Award_Tracker.ctrlRadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radiodataSyncManual = New Award_Tracker.ctrlRadioButton()
        Me.radiodataSyncLoad = New Award_Tracker.ctrlRadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.radioExportCSVHeadNo = New Award_Tracker.ctrlRadioButton()
        Me.radioExportCSVHeadYes = New Award_Tracker.ctrlRadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbLogProgram = New System.Windows.Forms.ComboBox()
        Me.tabAwardTrackerSupport = New System.Windows.Forms.TabPage()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.textUrlInternetCheck = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.textAACListUrl = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.textCountyFile = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.textCountryFile = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.textAwardUrls = New System.Windows.Forms.TextBox()
        Me.tabARRL = New System.Windows.Forms.TabPage()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.optArrlQslLotwCard = New Award_Tracker.ctrlRadioButton()
        Me.optArrlQslCard = New Award_Tracker.ctrlRadioButton()
        Me.optArrlQslLOTW = New Award_Tracker.ctrlRadioButton()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.groupIcons = New System.Windows.Forms.GroupBox()
        Me.checkIconYb6Dx = New Award_Tracker.ctrlCheckBox()
        Me.checkIconAAC = New Award_Tracker.ctrlCheckBox()
        Me.checkIconUSACA = New Award_Tracker.ctrlCheckBox()
        Me.checkIconSOTA = New Award_Tracker.ctrlCheckBox()
        Me.checkIconIOTA = New Award_Tracker.ctrlCheckBox()
        Me.checkIconRAC = New Award_Tracker.ctrlCheckBox()
        Me.checkIconGeneral = New Award_Tracker.ctrlCheckBox()
        Me.checkIconSearch = New Award_Tracker.ctrlCheckBox()
        Me.checkIconTenTen = New Award_Tracker.ctrlCheckBox()
        Me.checkIconAll = New Award_Tracker.ctrlCheckBox()
        Me.CheckIconCQ = New Award_Tracker.ctrlCheckBox()
        Me.checkIconARRL = New Award_Tracker.ctrlCheckBox()
        Me.checkIcon070 = New Award_Tracker.ctrlCheckBox()
        Me.checkIconEPC = New Award_Tracker.ctrlCheckBox()
        Me.checkIconOMISS = New Award_Tracker.ctrlCheckBox()
        Me.groupBands = New System.Windows.Forms.GroupBox()
        Me.checkWas20m = New Award_Tracker.ctrlCheckBox()
        Me.CheckWasAll = New Award_Tracker.ctrlCheckBox()
        Me.CheckWas125m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas17m = New Award_Tracker.ctrlCheckBox()
        Me.CheckWas2m = New Award_Tracker.ctrlCheckBox()
        Me.CheckWas70cm = New Award_Tracker.ctrlCheckBox()
        Me.checkWas6m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas160m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas80m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas60m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas40m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas30m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas15m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas12m = New Award_Tracker.ctrlCheckBox()
        Me.checkWas10m = New Award_Tracker.ctrlCheckBox()
        Me.tabTenTen = New System.Windows.Forms.TabPage()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt1010VolunteersUrl = New System.Windows.Forms.TextBox()
        Me.lbl1010Note = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.radioTenTenImportNo = New Award_Tracker.ctrlRadioButton()
        Me.radioTenTenImportYes = New Award_Tracker.ctrlRadioButton()
        Me.group1010 = New System.Windows.Forms.GroupBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtTenTenVPNumber = New System.Windows.Forms.TextBox()
        Me.txtTenTenNumber = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbVPField = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTenTenVPDate = New System.Windows.Forms.TextBox()
        Me.txtTenTenDate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tab070Club = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.text070PSKGolf = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl070Note = New System.Windows.Forms.Label()
        Me.group070 = New System.Windows.Forms.GroupBox()
        Me.cmb070Field = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tabOMISS = New System.Windows.Forms.TabPage()
        Me.groupOMISSWAS6B = New System.Windows.Forms.GroupBox()
        Me.checkOMISSWAS6B20 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS6B17 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS6B160 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS6B80 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS6B40 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS6B15 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS6B10 = New Award_Tracker.ctrlCheckBox()
        Me.groupOMISSWAS5B = New System.Windows.Forms.GroupBox()
        Me.checkOMISSWAS5B20 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS5B17 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS5B160 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS5B80 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS5B40 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS5B15 = New Award_Tracker.ctrlCheckBox()
        Me.checkOMISSWAS5B10 = New Award_Tracker.ctrlCheckBox()
        Me.lblOMISSNote = New System.Windows.Forms.Label()
        Me.groupOMISS = New System.Windows.Forms.GroupBox()
        Me.cmbOMISSField = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tabIOTA = New System.Windows.Forms.TabPage()
        Me.txtIOTASouthAmericaUrl = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtIOTAOceaniaUrl = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtIOTANorthAmericaUrl = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtIOTAEuropeUrl = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtIOTAAsiaUrl = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtIOTAAntarcticaUrl = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtIOTAAfricaUrl = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtIOTAWestIndiesUrl = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtIOTAArcticIslesUrl = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtIOTABritishIslesUrl = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtIOTAUrl = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tabSOTA = New System.Windows.Forms.TabPage()
        Me.txtSOTAUrl = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.cmbSOTAField = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tabSearch = New System.Windows.Forms.TabPage()
        Me.btnSearchDown = New System.Windows.Forms.Button()
        Me.btnSearchUp = New System.Windows.Forms.Button()
        Me.chkListFields = New System.Windows.Forms.CheckedListBox()
        Me.tabHRD = New System.Windows.Forms.TabPage()
        Me.textHRDUCDBURL = New System.Windows.Forms.TextBox()
        Me.textHRDCountryURL = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tabACLog = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.textACLog31PfxURL = New System.Windows.Forms.TextBox()
        Me.textACLogPath = New System.Windows.Forms.TextBox()
        Me.textACLog31AdifCntURL = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.textACLogAdifCntURL = New System.Windows.Forms.TextBox()
        Me.textACLogPfxURL = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.textRACUrl = New System.Windows.Forms.TextBox()
        Me.textFCCUrl = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.cmbACLogQTHField = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.radioACLogCommentAddressNo = New Award_Tracker.ctrlRadioButton()
        Me.radioACLogCommentAddressYes = New Award_Tracker.ctrlRadioButton()
        Me.tabLogger32 = New System.Windows.Forms.TabPage()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtLogger32Path = New System.Windows.Forms.TextBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLogger32Lat = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtLogger32Lon = New System.Windows.Forms.TextBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.checkLogger32EnableAudit = New Award_Tracker.ctrlCheckBox()
        Me.tabDXLab = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.cmbDxlab1010 = New System.Windows.Forms.ComboBox()
        Me.tabNetLogger = New System.Windows.Forms.TabPage()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.tabYB6DX = New System.Windows.Forms.TabPage()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.cmbYB6DXField = New System.Windows.Forms.ComboBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnResetDefaults = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tabsConfigure.SuspendLayout()
        Me.tabAwardTracker.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.groupBrowser.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.groupOperator.SuspendLayout()
        Me.groupQTHCity.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.groupPowerSetting.SuspendLayout()
        Me.groupUpdate.SuspendLayout()
        Me.groupDebug.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabAwardTrackerSupport.SuspendLayout()
        Me.tabARRL.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.groupIcons.SuspendLayout()
        Me.groupBands.SuspendLayout()
        Me.tabTenTen.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.group1010.SuspendLayout()
        Me.tab070Club.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.group070.SuspendLayout()
        Me.tabOMISS.SuspendLayout()
        Me.groupOMISSWAS6B.SuspendLayout()
        Me.groupOMISSWAS5B.SuspendLayout()
        Me.groupOMISS.SuspendLayout()
        Me.tabIOTA.SuspendLayout()
        Me.tabSOTA.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.tabSearch.SuspendLayout()
        Me.tabHRD.SuspendLayout()
        Me.tabACLog.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.tabLogger32.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.tabDXLab.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.tabNetLogger.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.tabYB6DX.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnCancel.AutoSize = True
        Me.btnCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = My.Resources.Resources.cancel_button_50px_fw
        Me.btnCancel.Location = New System.Drawing.Point(16, 447)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 56)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tabsConfigure
        '
        Me.tabsConfigure.Controls.Add(Me.tabAwardTracker)
        Me.tabsConfigure.Controls.Add(Me.tabAwardTrackerSupport)
        Me.tabsConfigure.Controls.Add(Me.tabARRL)
        Me.tabsConfigure.Controls.Add(Me.tabGeneral)
        Me.tabsConfigure.Controls.Add(Me.tabTenTen)
        Me.tabsConfigure.Controls.Add(Me.tab070Club)
        Me.tabsConfigure.Controls.Add(Me.tabOMISS)
        Me.tabsConfigure.Controls.Add(Me.tabIOTA)
        Me.tabsConfigure.Controls.Add(Me.tabSOTA)
        Me.tabsConfigure.Controls.Add(Me.tabSearch)
        Me.tabsConfigure.Controls.Add(Me.tabHRD)
        Me.tabsConfigure.Controls.Add(Me.tabACLog)
        Me.tabsConfigure.Controls.Add(Me.tabLogger32)
        Me.tabsConfigure.Controls.Add(Me.tabDXLab)
        Me.tabsConfigure.Controls.Add(Me.tabNetLogger)
        Me.tabsConfigure.Controls.Add(Me.tabYB6DX)
        Me.tabsConfigure.Location = New System.Drawing.Point(12, 12)
        Me.tabsConfigure.Name = "tabsConfigure"
        Me.tabsConfigure.SelectedIndex = 0
        Me.tabsConfigure.Size = New System.Drawing.Size(907, 433)
        Me.tabsConfigure.TabIndex = 14
        '
        'tabAwardTracker
        '
        Me.tabAwardTracker.Controls.Add(Me.GroupBox23)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox20)
        Me.tabAwardTracker.Controls.Add(Me.groupBrowser)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox16)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox12)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox11)
        Me.tabAwardTracker.Controls.Add(Me.groupOperator)
        Me.tabAwardTracker.Controls.Add(Me.groupQTHCity)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox10)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox6)
        Me.tabAwardTracker.Controls.Add(Me.groupPowerSetting)
        Me.tabAwardTracker.Controls.Add(Me.groupUpdate)
        Me.tabAwardTracker.Controls.Add(Me.groupDebug)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox2)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox4)
        Me.tabAwardTracker.Controls.Add(Me.GroupBox1)
        Me.tabAwardTracker.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAwardTracker.Location = New System.Drawing.Point(4, 22)
        Me.tabAwardTracker.Name = "tabAwardTracker"
        Me.tabAwardTracker.Size = New System.Drawing.Size(899, 407)
        Me.tabAwardTracker.TabIndex = 4
        Me.tabAwardTracker.Text = "Award Tracker"
        Me.tabAwardTracker.UseVisualStyleBackColor = True
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.optShowSummariesYes)
        Me.GroupBox23.Controls.Add(Me.optShowSummariesNo)
        Me.GroupBox23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox23.Location = New System.Drawing.Point(570, 211)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(141, 46)
        Me.GroupBox23.TabIndex = 31
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Show Summaries?"
        '
        'optShowSummariesYes
        '
        Me.optShowSummariesYes.AutoSize = True
        Me.optShowSummariesYes.Location = New System.Drawing.Point(6, 20)
        Me.optShowSummariesYes.Name = "optShowSummariesYes"
        Me.optShowSummariesYes.Size = New System.Drawing.Size(48, 20)
        Me.optShowSummariesYes.TabIndex = 4
        Me.optShowSummariesYes.TabStop = True
        Me.optShowSummariesYes.Text = "Yes"
        Me.optShowSummariesYes.UseVisualStyleBackColor = True
        '
        'optShowSummariesNo
        '
        Me.optShowSummariesNo.AutoSize = True
        Me.optShowSummariesNo.Location = New System.Drawing.Point(58, 20)
        Me.optShowSummariesNo.Name = "optShowSummariesNo"
        Me.optShowSummariesNo.Size = New System.Drawing.Size(44, 20)
        Me.optShowSummariesNo.TabIndex = 5
        Me.optShowSummariesNo.TabStop = True
        Me.optShowSummariesNo.Text = "No"
        Me.optShowSummariesNo.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.optShowPrintIconYes)
        Me.GroupBox20.Controls.Add(Me.optShowPrintIconNo)
        Me.GroupBox20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox20.Location = New System.Drawing.Point(736, 90)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(140, 46)
        Me.GroupBox20.TabIndex = 30
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Show Print Icon?"
        '
        'optShowPrintIconYes
        '
        Me.optShowPrintIconYes.AutoSize = True
        Me.optShowPrintIconYes.Location = New System.Drawing.Point(6, 20)
        Me.optShowPrintIconYes.Name = "optShowPrintIconYes"
        Me.optShowPrintIconYes.Size = New System.Drawing.Size(48, 20)
        Me.optShowPrintIconYes.TabIndex = 4
        Me.optShowPrintIconYes.TabStop = True
        Me.optShowPrintIconYes.Text = "Yes"
        Me.optShowPrintIconYes.UseVisualStyleBackColor = True
        '
        'optShowPrintIconNo
        '
        Me.optShowPrintIconNo.AutoSize = True
        Me.optShowPrintIconNo.Location = New System.Drawing.Point(58, 20)
        Me.optShowPrintIconNo.Name = "optShowPrintIconNo"
        Me.optShowPrintIconNo.Size = New System.Drawing.Size(44, 20)
        Me.optShowPrintIconNo.TabIndex = 5
        Me.optShowPrintIconNo.TabStop = True
        Me.optShowPrintIconNo.Text = "No"
        Me.optShowPrintIconNo.UseVisualStyleBackColor = True
        '
        'groupBrowser
        '
        Me.groupBrowser.Controls.Add(Me.optWebBrowserDefault)
        Me.groupBrowser.Controls.Add(Me.optWebBrowserAwardTracker)
        Me.groupBrowser.Location = New System.Drawing.Point(736, 10)
        Me.groupBrowser.Name = "groupBrowser"
        Me.groupBrowser.Size = New System.Drawing.Size(141, 74)
        Me.groupBrowser.TabIndex = 29
        Me.groupBrowser.TabStop = False
        Me.groupBrowser.Text = "Web Browser"
        '
        'optWebBrowserDefault
        '
        Me.optWebBrowserDefault.AutoSize = True
        Me.optWebBrowserDefault.Location = New System.Drawing.Point(6, 46)
        Me.optWebBrowserDefault.Name = "optWebBrowserDefault"
        Me.optWebBrowserDefault.Size = New System.Drawing.Size(110, 20)
        Me.optWebBrowserDefault.TabIndex = 1
        Me.optWebBrowserDefault.TabStop = True
        Me.optWebBrowserDefault.Text = "System Default"
        Me.optWebBrowserDefault.UseVisualStyleBackColor = True
        '
        'optWebBrowserAwardTracker
        '
        Me.optWebBrowserAwardTracker.AutoSize = True
        Me.optWebBrowserAwardTracker.Location = New System.Drawing.Point(6, 20)
        Me.optWebBrowserAwardTracker.Name = "optWebBrowserAwardTracker"
        Me.optWebBrowserAwardTracker.Size = New System.Drawing.Size(106, 20)
        Me.optWebBrowserAwardTracker.TabIndex = 0
        Me.optWebBrowserAwardTracker.TabStop = True
        Me.optWebBrowserAwardTracker.Text = "Award Tracker"
        Me.optWebBrowserAwardTracker.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label31)
        Me.GroupBox16.Controls.Add(Me.textDefaultOperator)
        Me.GroupBox16.Location = New System.Drawing.Point(13, 274)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(140, 123)
        Me.GroupBox16.TabIndex = 28
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Operator(s) List"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 17)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(119, 15)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "One callsign per line"
        '
        'textDefaultOperator
        '
        Me.textDefaultOperator.Location = New System.Drawing.Point(6, 37)
        Me.textDefaultOperator.Multiline = True
        Me.textDefaultOperator.Name = "textDefaultOperator"
        Me.textDefaultOperator.Size = New System.Drawing.Size(128, 79)
        Me.textDefaultOperator.TabIndex = 0
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.optCSVQuoteNo)
        Me.GroupBox12.Controls.Add(Me.optCSVQuoteYes)
        Me.GroupBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox12.Location = New System.Drawing.Point(378, 180)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(170, 45)
        Me.GroupBox12.TabIndex = 27
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "CSV Export - Quotes?"
        '
        'optCSVQuoteNo
        '
        Me.optCSVQuoteNo.AutoSize = True
        Me.optCSVQuoteNo.Location = New System.Drawing.Point(72, 20)
        Me.optCSVQuoteNo.Name = "optCSVQuoteNo"
        Me.optCSVQuoteNo.Size = New System.Drawing.Size(44, 20)
        Me.optCSVQuoteNo.TabIndex = 1
        Me.optCSVQuoteNo.TabStop = True
        Me.optCSVQuoteNo.Text = "No"
        Me.optCSVQuoteNo.UseVisualStyleBackColor = True
        '
        'optCSVQuoteYes
        '
        Me.optCSVQuoteYes.AutoSize = True
        Me.optCSVQuoteYes.Location = New System.Drawing.Point(10, 19)
        Me.optCSVQuoteYes.Name = "optCSVQuoteYes"
        Me.optCSVQuoteYes.Size = New System.Drawing.Size(48, 20)
        Me.optCSVQuoteYes.TabIndex = 0
        Me.optCSVQuoteYes.TabStop = True
        Me.optCSVQuoteYes.Text = "Yes"
        Me.optCSVQuoteYes.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.optCSVPipe)
        Me.GroupBox11.Controls.Add(Me.optCSVTab)
        Me.GroupBox11.Controls.Add(Me.optCSVComma)
        Me.GroupBox11.Location = New System.Drawing.Point(378, 113)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(170, 61)
        Me.GroupBox11.TabIndex = 26
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "CSV Export - Delimiter"
        '
        'optCSVPipe
        '
        Me.optCSVPipe.AutoSize = True
        Me.optCSVPipe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCSVPipe.Location = New System.Drawing.Point(87, 15)
        Me.optCSVPipe.Name = "optCSVPipe"
        Me.optCSVPipe.Size = New System.Drawing.Size(59, 20)
        Me.optCSVPipe.TabIndex = 2
        Me.optCSVPipe.TabStop = True
        Me.optCSVPipe.Text = "Pipe |"
        Me.optCSVPipe.UseVisualStyleBackColor = True
        '
        'optCSVTab
        '
        Me.optCSVTab.AutoSize = True
        Me.optCSVTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCSVTab.Location = New System.Drawing.Point(6, 38)
        Me.optCSVTab.Name = "optCSVTab"
        Me.optCSVTab.Size = New System.Drawing.Size(49, 20)
        Me.optCSVTab.TabIndex = 1
        Me.optCSVTab.TabStop = True
        Me.optCSVTab.Text = "Tab"
        Me.optCSVTab.UseVisualStyleBackColor = True
        '
        'optCSVComma
        '
        Me.optCSVComma.AutoSize = True
        Me.optCSVComma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCSVComma.Location = New System.Drawing.Point(6, 15)
        Me.optCSVComma.Name = "optCSVComma"
        Me.optCSVComma.Size = New System.Drawing.Size(78, 20)
        Me.optCSVComma.TabIndex = 0
        Me.optCSVComma.TabStop = True
        Me.optCSVComma.Text = "Comma ,"
        Me.optCSVComma.UseVisualStyleBackColor = True
        '
        'groupOperator
        '
        Me.groupOperator.Controls.Add(Me.Label57)
        Me.groupOperator.Controls.Add(Me.txtOpCountry)
        Me.groupOperator.Controls.Add(Me.Label56)
        Me.groupOperator.Controls.Add(Me.txtOpZip)
        Me.groupOperator.Controls.Add(Me.Label55)
        Me.groupOperator.Controls.Add(Me.txtOpState)
        Me.groupOperator.Controls.Add(Me.Label54)
        Me.groupOperator.Controls.Add(Me.Label53)
        Me.groupOperator.Controls.Add(Me.txtOpCity)
        Me.groupOperator.Controls.Add(Me.txtOpAddress1)
        Me.groupOperator.Controls.Add(Me.Label18)
        Me.groupOperator.Controls.Add(Me.txtDebugEmail)
        Me.groupOperator.Controls.Add(Me.Label15)
        Me.groupOperator.Controls.Add(Me.txtDebugCall)
        Me.groupOperator.Location = New System.Drawing.Point(13, 70)
        Me.groupOperator.Name = "groupOperator"
        Me.groupOperator.Size = New System.Drawing.Size(349, 200)
        Me.groupOperator.TabIndex = 25
        Me.groupOperator.TabStop = False
        Me.groupOperator.Text = "Operator"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(7, 152)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(48, 15)
        Me.Label57.TabIndex = 20
        Me.Label57.Text = "Country"
        '
        'txtOpCountry
        '
        Me.txtOpCountry.Location = New System.Drawing.Point(4, 172)
        Me.txtOpCountry.Name = "txtOpCountry"
        Me.txtOpCountry.Size = New System.Drawing.Size(257, 21)
        Me.txtOpCountry.TabIndex = 19
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(264, 109)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(53, 15)
        Me.Label56.TabIndex = 18
        Me.Label56.Text = "ZipCode"
        '
        'txtOpZip
        '
        Me.txtOpZip.Location = New System.Drawing.Point(267, 128)
        Me.txtOpZip.Name = "txtOpZip"
        Me.txtOpZip.Size = New System.Drawing.Size(76, 21)
        Me.txtOpZip.TabIndex = 17
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(142, 109)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(35, 15)
        Me.Label55.TabIndex = 16
        Me.Label55.Text = "State"
        '
        'txtOpState
        '
        Me.txtOpState.Location = New System.Drawing.Point(139, 128)
        Me.txtOpState.Name = "txtOpState"
        Me.txtOpState.Size = New System.Drawing.Size(122, 21)
        Me.txtOpState.TabIndex = 15
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(8, 109)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(26, 15)
        Me.Label54.TabIndex = 14
        Me.Label54.Text = "City"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(7, 64)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(51, 15)
        Me.Label53.TabIndex = 13
        Me.Label53.Text = "Address"
        '
        'txtOpCity
        '
        Me.txtOpCity.Location = New System.Drawing.Point(5, 128)
        Me.txtOpCity.Name = "txtOpCity"
        Me.txtOpCity.Size = New System.Drawing.Size(122, 21)
        Me.txtOpCity.TabIndex = 12
        '
        'txtOpAddress1
        '
        Me.txtOpAddress1.Location = New System.Drawing.Point(6, 84)
        Me.txtOpAddress1.Name = "txtOpAddress1"
        Me.txtOpAddress1.Size = New System.Drawing.Size(328, 21)
        Me.txtOpAddress1.TabIndex = 11
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(174, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 15)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Your Email"
        '
        'txtDebugEmail
        '
        Me.txtDebugEmail.Location = New System.Drawing.Point(172, 37)
        Me.txtDebugEmail.Name = "txtDebugEmail"
        Me.txtDebugEmail.Size = New System.Drawing.Size(162, 21)
        Me.txtDebugEmail.TabIndex = 9
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 15)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Your Callsign"
        '
        'txtDebugCall
        '
        Me.txtDebugCall.Location = New System.Drawing.Point(4, 37)
        Me.txtDebugCall.Name = "txtDebugCall"
        Me.txtDebugCall.Size = New System.Drawing.Size(162, 21)
        Me.txtDebugCall.TabIndex = 7
        '
        'groupQTHCity
        '
        Me.groupQTHCity.Controls.Add(Me.radioHRNqthCityNo)
        Me.groupQTHCity.Controls.Add(Me.radioHRNqthCityYes)
        Me.groupQTHCity.Location = New System.Drawing.Point(735, 187)
        Me.groupQTHCity.Name = "groupQTHCity"
        Me.groupQTHCity.Size = New System.Drawing.Size(141, 47)
        Me.groupQTHCity.TabIndex = 23
        Me.groupQTHCity.TabStop = False
        Me.groupQTHCity.Text = "QTH Field - City Only?"
        Me.groupQTHCity.Visible = False
        '
        'radioHRNqthCityNo
        '
        Me.radioHRNqthCityNo.AutoSize = True
        Me.radioHRNqthCityNo.Location = New System.Drawing.Point(72, 21)
        Me.radioHRNqthCityNo.Name = "radioHRNqthCityNo"
        Me.radioHRNqthCityNo.Size = New System.Drawing.Size(44, 20)
        Me.radioHRNqthCityNo.TabIndex = 1
        Me.radioHRNqthCityNo.TabStop = True
        Me.radioHRNqthCityNo.Text = "No"
        Me.radioHRNqthCityNo.UseVisualStyleBackColor = True
        '
        'radioHRNqthCityYes
        '
        Me.radioHRNqthCityYes.AutoSize = True
        Me.radioHRNqthCityYes.Location = New System.Drawing.Point(16, 20)
        Me.radioHRNqthCityYes.Name = "radioHRNqthCityYes"
        Me.radioHRNqthCityYes.Size = New System.Drawing.Size(48, 20)
        Me.radioHRNqthCityYes.TabIndex = 0
        Me.radioHRNqthCityYes.TabStop = True
        Me.radioHRNqthCityYes.Text = "Yes"
        Me.radioHRNqthCityYes.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.radioFmtFreqMhz)
        Me.GroupBox10.Controls.Add(Me.radioFmtFreqKhz)
        Me.GroupBox10.Controls.Add(Me.radioFmtFreqSource)
        Me.GroupBox10.Location = New System.Drawing.Point(570, 61)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(141, 88)
        Me.GroupBox10.TabIndex = 24
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Freq Display Format"
        '
        'radioFmtFreqMhz
        '
        Me.radioFmtFreqMhz.AutoSize = True
        Me.radioFmtFreqMhz.Location = New System.Drawing.Point(6, 65)
        Me.radioFmtFreqMhz.Name = "radioFmtFreqMhz"
        Me.radioFmtFreqMhz.Size = New System.Drawing.Size(54, 20)
        Me.radioFmtFreqMhz.TabIndex = 3
        Me.radioFmtFreqMhz.TabStop = True
        Me.radioFmtFreqMhz.Text = "mHz"
        Me.radioFmtFreqMhz.UseVisualStyleBackColor = True
        '
        'radioFmtFreqKhz
        '
        Me.radioFmtFreqKhz.AutoSize = True
        Me.radioFmtFreqKhz.Location = New System.Drawing.Point(5, 42)
        Me.radioFmtFreqKhz.Name = "radioFmtFreqKhz"
        Me.radioFmtFreqKhz.Size = New System.Drawing.Size(49, 20)
        Me.radioFmtFreqKhz.TabIndex = 2
        Me.radioFmtFreqKhz.TabStop = True
        Me.radioFmtFreqKhz.Text = "kHz"
        Me.radioFmtFreqKhz.UseVisualStyleBackColor = True
        '
        'radioFmtFreqSource
        '
        Me.radioFmtFreqSource.AutoSize = True
        Me.radioFmtFreqSource.Location = New System.Drawing.Point(6, 19)
        Me.radioFmtFreqSource.Name = "radioFmtFreqSource"
        Me.radioFmtFreqSource.Size = New System.Drawing.Size(67, 20)
        Me.radioFmtFreqSource.TabIndex = 1
        Me.radioFmtFreqSource.TabStop = True
        Me.radioFmtFreqSource.Text = "Source"
        Me.radioFmtFreqSource.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.optBandtoFreqNo)
        Me.GroupBox6.Controls.Add(Me.optBandtoFreqYes)
        Me.GroupBox6.Location = New System.Drawing.Point(570, 10)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(141, 45)
        Me.GroupBox6.TabIndex = 22
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Band to Frequency?"
        '
        'optBandtoFreqNo
        '
        Me.optBandtoFreqNo.AutoSize = True
        Me.optBandtoFreqNo.FlatAppearance.BorderSize = 2
        Me.optBandtoFreqNo.Location = New System.Drawing.Point(55, 19)
        Me.optBandtoFreqNo.Name = "optBandtoFreqNo"
        Me.optBandtoFreqNo.Size = New System.Drawing.Size(44, 20)
        Me.optBandtoFreqNo.TabIndex = 2
        Me.optBandtoFreqNo.TabStop = True
        Me.optBandtoFreqNo.Text = "No"
        Me.optBandtoFreqNo.UseVisualStyleBackColor = True
        '
        'optBandtoFreqYes
        '
        Me.optBandtoFreqYes.AutoSize = True
        Me.optBandtoFreqYes.Location = New System.Drawing.Point(6, 19)
        Me.optBandtoFreqYes.Name = "optBandtoFreqYes"
        Me.optBandtoFreqYes.Size = New System.Drawing.Size(48, 20)
        Me.optBandtoFreqYes.TabIndex = 1
        Me.optBandtoFreqYes.TabStop = True
        Me.optBandtoFreqYes.Text = "Yes"
        Me.optBandtoFreqYes.UseVisualStyleBackColor = True
        '
        'groupPowerSetting
        '
        Me.groupPowerSetting.Controls.Add(Me.Label19)
        Me.groupPowerSetting.Controls.Add(Me.textAssumePowerAmt)
        Me.groupPowerSetting.Controls.Add(Me.optAssumePowerNo)
        Me.groupPowerSetting.Controls.Add(Me.optAssumePowerYes)
        Me.groupPowerSetting.Location = New System.Drawing.Point(378, 232)
        Me.groupPowerSetting.Name = "groupPowerSetting"
        Me.groupPowerSetting.Size = New System.Drawing.Size(170, 68)
        Me.groupPowerSetting.TabIndex = 21
        Me.groupPowerSetting.TabStop = False
        Me.groupPowerSetting.Text = "Assume TX Power?"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(101, 21)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 15)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Watts"
        '
        'textAssumePowerAmt
        '
        Me.textAssumePowerAmt.Location = New System.Drawing.Point(55, 19)
        Me.textAssumePowerAmt.Name = "textAssumePowerAmt"
        Me.textAssumePowerAmt.Size = New System.Drawing.Size(41, 21)
        Me.textAssumePowerAmt.TabIndex = 3
        Me.textAssumePowerAmt.Text = "100"
        '
        'optAssumePowerNo
        '
        Me.optAssumePowerNo.AutoSize = True
        Me.optAssumePowerNo.Location = New System.Drawing.Point(6, 42)
        Me.optAssumePowerNo.Name = "optAssumePowerNo"
        Me.optAssumePowerNo.Size = New System.Drawing.Size(44, 20)
        Me.optAssumePowerNo.TabIndex = 2
        Me.optAssumePowerNo.TabStop = True
        Me.optAssumePowerNo.Text = "No"
        Me.optAssumePowerNo.UseVisualStyleBackColor = True
        '
        'optAssumePowerYes
        '
        Me.optAssumePowerYes.AutoSize = True
        Me.optAssumePowerYes.Location = New System.Drawing.Point(6, 19)
        Me.optAssumePowerYes.Name = "optAssumePowerYes"
        Me.optAssumePowerYes.Size = New System.Drawing.Size(48, 20)
        Me.optAssumePowerYes.TabIndex = 1
        Me.optAssumePowerYes.TabStop = True
        Me.optAssumePowerYes.Text = "Yes"
        Me.optAssumePowerYes.UseVisualStyleBackColor = True
        '
        'groupUpdate
        '
        Me.groupUpdate.Controls.Add(Me.optUpdateNo)
        Me.groupUpdate.Controls.Add(Me.optUpdateYes)
        Me.groupUpdate.Location = New System.Drawing.Point(570, 155)
        Me.groupUpdate.Name = "groupUpdate"
        Me.groupUpdate.Size = New System.Drawing.Size(141, 46)
        Me.groupUpdate.TabIndex = 20
        Me.groupUpdate.TabStop = False
        Me.groupUpdate.Text = "Check for Updates?"
        '
        'optUpdateNo
        '
        Me.optUpdateNo.AutoSize = True
        Me.optUpdateNo.Location = New System.Drawing.Point(55, 19)
        Me.optUpdateNo.Name = "optUpdateNo"
        Me.optUpdateNo.Size = New System.Drawing.Size(44, 20)
        Me.optUpdateNo.TabIndex = 2
        Me.optUpdateNo.TabStop = True
        Me.optUpdateNo.Text = "No"
        Me.optUpdateNo.UseVisualStyleBackColor = True
        '
        'optUpdateYes
        '
        Me.optUpdateYes.AutoSize = True
        Me.optUpdateYes.Location = New System.Drawing.Point(6, 19)
        Me.optUpdateYes.Name = "optUpdateYes"
        Me.optUpdateYes.Size = New System.Drawing.Size(48, 20)
        Me.optUpdateYes.TabIndex = 1
        Me.optUpdateYes.TabStop = True
        Me.optUpdateYes.Text = "Yes"
        Me.optUpdateYes.UseVisualStyleBackColor = True
        '
        'groupDebug
        '
        Me.groupDebug.Controls.Add(Me.optDebugNo)
        Me.groupDebug.Controls.Add(Me.optDebugYes)
        Me.groupDebug.Location = New System.Drawing.Point(735, 344)
        Me.groupDebug.Name = "groupDebug"
        Me.groupDebug.Size = New System.Drawing.Size(140, 46)
        Me.groupDebug.TabIndex = 19
        Me.groupDebug.TabStop = False
        Me.groupDebug.Text = "Debug?"
        '
        'optDebugNo
        '
        Me.optDebugNo.AutoSize = True
        Me.optDebugNo.Location = New System.Drawing.Point(73, 20)
        Me.optDebugNo.Name = "optDebugNo"
        Me.optDebugNo.Size = New System.Drawing.Size(44, 20)
        Me.optDebugNo.TabIndex = 2
        Me.optDebugNo.TabStop = True
        Me.optDebugNo.Text = "No"
        Me.optDebugNo.UseVisualStyleBackColor = True
        '
        'optDebugYes
        '
        Me.optDebugYes.AutoSize = True
        Me.optDebugYes.Location = New System.Drawing.Point(16, 20)
        Me.optDebugYes.Name = "optDebugYes"
        Me.optDebugYes.Size = New System.Drawing.Size(48, 20)
        Me.optDebugYes.TabIndex = 1
        Me.optDebugYes.TabStop = True
        Me.optDebugYes.Text = "Yes"
        Me.optDebugYes.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radiodataSyncManual)
        Me.GroupBox2.Controls.Add(Me.radiodataSyncLoad)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(378, 9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(170, 46)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sync Logbook Database"
        '
        'radiodataSyncManual
        '
        Me.radiodataSyncManual.AutoSize = True
        Me.radiodataSyncManual.Location = New System.Drawing.Point(6, 19)
        Me.radiodataSyncManual.Name = "radiodataSyncManual"
        Me.radiodataSyncManual.Size = New System.Drawing.Size(70, 20)
        Me.radiodataSyncManual.TabIndex = 4
        Me.radiodataSyncManual.TabStop = True
        Me.radiodataSyncManual.Text = "Manual"
        Me.radiodataSyncManual.UseVisualStyleBackColor = True
        '
        'radiodataSyncLoad
        '
        Me.radiodataSyncLoad.AutoSize = True
        Me.radiodataSyncLoad.Location = New System.Drawing.Point(79, 21)
        Me.radiodataSyncLoad.Name = "radiodataSyncLoad"
        Me.radiodataSyncLoad.Size = New System.Drawing.Size(52, 20)
        Me.radiodataSyncLoad.TabIndex = 5
        Me.radiodataSyncLoad.TabStop = True
        Me.radiodataSyncLoad.Text = "Auto"
        Me.radiodataSyncLoad.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.radioExportCSVHeadNo)
        Me.GroupBox4.Controls.Add(Me.radioExportCSVHeadYes)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(378, 61)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(170, 45)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "CSV Export Headers?"
        '
        'radioExportCSVHeadNo
        '
        Me.radioExportCSVHeadNo.AutoSize = True
        Me.radioExportCSVHeadNo.Location = New System.Drawing.Point(72, 20)
        Me.radioExportCSVHeadNo.Name = "radioExportCSVHeadNo"
        Me.radioExportCSVHeadNo.Size = New System.Drawing.Size(44, 20)
        Me.radioExportCSVHeadNo.TabIndex = 1
        Me.radioExportCSVHeadNo.TabStop = True
        Me.radioExportCSVHeadNo.Text = "No"
        Me.radioExportCSVHeadNo.UseVisualStyleBackColor = True
        '
        'radioExportCSVHeadYes
        '
        Me.radioExportCSVHeadYes.AutoSize = True
        Me.radioExportCSVHeadYes.Location = New System.Drawing.Point(10, 19)
        Me.radioExportCSVHeadYes.Name = "radioExportCSVHeadYes"
        Me.radioExportCSVHeadYes.Size = New System.Drawing.Size(48, 20)
        Me.radioExportCSVHeadYes.TabIndex = 0
        Me.radioExportCSVHeadYes.TabStop = True
        Me.radioExportCSVHeadYes.Text = "Yes"
        Me.radioExportCSVHeadYes.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbLogProgram)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(172, 55)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Logging Program"
        '
        'cmbLogProgram
        '
        Me.cmbLogProgram.FormattingEnabled = True
        Me.cmbLogProgram.Location = New System.Drawing.Point(5, 21)
        Me.cmbLogProgram.Name = "cmbLogProgram"
        Me.cmbLogProgram.Size = New System.Drawing.Size(161, 23)
        Me.cmbLogProgram.TabIndex = 21
        '
        'tabAwardTrackerSupport
        '
        Me.tabAwardTrackerSupport.Controls.Add(Me.Label50)
        Me.tabAwardTrackerSupport.Controls.Add(Me.textUrlInternetCheck)
        Me.tabAwardTrackerSupport.Controls.Add(Me.Label41)
        Me.tabAwardTrackerSupport.Controls.Add(Me.textAACListUrl)
        Me.tabAwardTrackerSupport.Controls.Add(Me.Label33)
        Me.tabAwardTrackerSupport.Controls.Add(Me.textCountyFile)
        Me.tabAwardTrackerSupport.Controls.Add(Me.Label17)
        Me.tabAwardTrackerSupport.Controls.Add(Me.textCountryFile)
        Me.tabAwardTrackerSupport.Controls.Add(Me.Label16)
        Me.tabAwardTrackerSupport.Controls.Add(Me.textAwardUrls)
        Me.tabAwardTrackerSupport.Location = New System.Drawing.Point(4, 22)
        Me.tabAwardTrackerSupport.Name = "tabAwardTrackerSupport"
        Me.tabAwardTrackerSupport.Size = New System.Drawing.Size(899, 407)
        Me.tabAwardTrackerSupport.TabIndex = 9
        Me.tabAwardTrackerSupport.Text = "Support URLs"
        Me.tabAwardTrackerSupport.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(12, 220)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(140, 13)
        Me.Label50.TabIndex = 28
        Me.Label50.Text = "Url to check internet access"
        '
        'textUrlInternetCheck
        '
        Me.textUrlInternetCheck.Location = New System.Drawing.Point(15, 236)
        Me.textUrlInternetCheck.Name = "textUrlInternetCheck"
        Me.textUrlInternetCheck.Size = New System.Drawing.Size(299, 20)
        Me.textUrlInternetCheck.TabIndex = 27
        Me.textUrlInternetCheck.Text = "http://"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(12, 169)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 13)
        Me.Label41.TabIndex = 26
        Me.Label41.Text = "AAC List URL"
        '
        'textAACListUrl
        '
        Me.textAACListUrl.Location = New System.Drawing.Point(15, 185)
        Me.textAACListUrl.Name = "textAACListUrl"
        Me.textAACListUrl.Size = New System.Drawing.Size(299, 20)
        Me.textAACListUrl.TabIndex = 25
        Me.textAACListUrl.Text = "http://"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(12, 116)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(59, 13)
        Me.Label33.TabIndex = 24
        Me.Label33.Text = "County File"
        '
        'textCountyFile
        '
        Me.textCountyFile.Location = New System.Drawing.Point(15, 132)
        Me.textCountyFile.Name = "textCountyFile"
        Me.textCountyFile.Size = New System.Drawing.Size(299, 20)
        Me.textCountyFile.TabIndex = 23
        Me.textCountyFile.Text = "http://"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 65)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Country File"
        '
        'textCountryFile
        '
        Me.textCountryFile.Location = New System.Drawing.Point(15, 81)
        Me.textCountryFile.Name = "textCountryFile"
        Me.textCountryFile.Size = New System.Drawing.Size(299, 20)
        Me.textCountryFile.TabIndex = 21
        Me.textCountryFile.Text = "http://"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 13)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Award URL's "
        '
        'textAwardUrls
        '
        Me.textAwardUrls.Location = New System.Drawing.Point(15, 31)
        Me.textAwardUrls.Name = "textAwardUrls"
        Me.textAwardUrls.Size = New System.Drawing.Size(299, 20)
        Me.textAwardUrls.TabIndex = 19
        Me.textAwardUrls.Text = "http://"
        '
        'tabARRL
        '
        Me.tabARRL.Controls.Add(Me.GroupBox19)
        Me.tabARRL.Location = New System.Drawing.Point(4, 22)
        Me.tabARRL.Name = "tabARRL"
        Me.tabARRL.Padding = New System.Windows.Forms.Padding(3)
        Me.tabARRL.Size = New System.Drawing.Size(899, 407)
        Me.tabARRL.TabIndex = 14
        Me.tabARRL.Text = "ARRL"
        Me.tabARRL.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.optArrlQslLotwCard)
        Me.GroupBox19.Controls.Add(Me.optArrlQslCard)
        Me.GroupBox19.Controls.Add(Me.optArrlQslLOTW)
        Me.GroupBox19.Location = New System.Drawing.Point(17, 19)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(131, 103)
        Me.GroupBox19.TabIndex = 0
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Default QSL Type"
        '
        'optArrlQslLotwCard
        '
        Me.optArrlQslLotwCard.AutoSize = True
        Me.optArrlQslLotwCard.Location = New System.Drawing.Point(6, 67)
        Me.optArrlQslLotwCard.Name = "optArrlQslLotwCard"
        Me.optArrlQslLotwCard.Size = New System.Drawing.Size(94, 18)
        Me.optArrlQslLotwCard.TabIndex = 3
        Me.optArrlQslLotwCard.TabStop = True
        Me.optArrlQslLotwCard.Text = "Card + LOTW"
        Me.optArrlQslLotwCard.UseVisualStyleBackColor = True
        '
        'optArrlQslCard
        '
        Me.optArrlQslCard.AutoSize = True
        Me.optArrlQslCard.Location = New System.Drawing.Point(6, 19)
        Me.optArrlQslCard.Name = "optArrlQslCard"
        Me.optArrlQslCard.Size = New System.Drawing.Size(50, 18)
        Me.optArrlQslCard.TabIndex = 2
        Me.optArrlQslCard.TabStop = True
        Me.optArrlQslCard.Text = "Card"
        Me.optArrlQslCard.UseVisualStyleBackColor = True
        '
        'optArrlQslLOTW
        '
        Me.optArrlQslLOTW.AutoSize = True
        Me.optArrlQslLOTW.Location = New System.Drawing.Point(6, 43)
        Me.optArrlQslLOTW.Name = "optArrlQslLOTW"
        Me.optArrlQslLOTW.Size = New System.Drawing.Size(60, 18)
        Me.optArrlQslLOTW.TabIndex = 1
        Me.optArrlQslLOTW.TabStop = True
        Me.optArrlQslLOTW.Text = "LOTW"
        Me.optArrlQslLOTW.UseVisualStyleBackColor = True
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.groupIcons)
        Me.tabGeneral.Controls.Add(Me.groupBands)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(899, 407)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'groupIcons
        '
        Me.groupIcons.Controls.Add(Me.checkIconYb6Dx)
        Me.groupIcons.Controls.Add(Me.checkIconAAC)
        Me.groupIcons.Controls.Add(Me.checkIconUSACA)
        Me.groupIcons.Controls.Add(Me.checkIconSOTA)
        Me.groupIcons.Controls.Add(Me.checkIconIOTA)
        Me.groupIcons.Controls.Add(Me.checkIconRAC)
        Me.groupIcons.Controls.Add(Me.checkIconGeneral)
        Me.groupIcons.Controls.Add(Me.checkIconSearch)
        Me.groupIcons.Controls.Add(Me.checkIconTenTen)
        Me.groupIcons.Controls.Add(Me.checkIconAll)
        Me.groupIcons.Controls.Add(Me.CheckIconCQ)
        Me.groupIcons.Controls.Add(Me.checkIconARRL)
        Me.groupIcons.Controls.Add(Me.checkIcon070)
        Me.groupIcons.Controls.Add(Me.checkIconEPC)
        Me.groupIcons.Controls.Add(Me.checkIconOMISS)
        Me.groupIcons.Location = New System.Drawing.Point(16, 25)
        Me.groupIcons.Name = "groupIcons"
        Me.groupIcons.Size = New System.Drawing.Size(208, 217)
        Me.groupIcons.TabIndex = 15
        Me.groupIcons.TabStop = False
        Me.groupIcons.Text = "Show Icons"
        '
        'checkIconYb6Dx
        '
        Me.checkIconYb6Dx.AutoSize = True
        Me.checkIconYb6Dx.Location = New System.Drawing.Point(133, 158)
        Me.checkIconYb6Dx.Name = "checkIconYb6Dx"
        Me.checkIconYb6Dx.Size = New System.Drawing.Size(71, 22)
        Me.checkIconYb6Dx.TabIndex = 27
        Me.checkIconYb6Dx.Text = "YB6 DX"
        Me.checkIconYb6Dx.UseVisualStyleBackColor = True
        '
        'checkIconAAC
        '
        Me.checkIconAAC.AutoSize = True
        Me.checkIconAAC.Location = New System.Drawing.Point(133, 111)
        Me.checkIconAAC.Name = "checkIconAAC"
        Me.checkIconAAC.Size = New System.Drawing.Size(54, 22)
        Me.checkIconAAC.TabIndex = 26
        Me.checkIconAAC.Text = "AAC"
        Me.checkIconAAC.UseVisualStyleBackColor = True
        '
        'checkIconUSACA
        '
        Me.checkIconUSACA.AutoSize = True
        Me.checkIconUSACA.Location = New System.Drawing.Point(6, 112)
        Me.checkIconUSACA.Name = "checkIconUSACA"
        Me.checkIconUSACA.Size = New System.Drawing.Size(72, 22)
        Me.checkIconUSACA.TabIndex = 25
        Me.checkIconUSACA.Text = "USA-CA"
        Me.checkIconUSACA.UseVisualStyleBackColor = True
        '
        'checkIconSOTA
        '
        Me.checkIconSOTA.AutoSize = True
        Me.checkIconSOTA.Location = New System.Drawing.Point(133, 89)
        Me.checkIconSOTA.Name = "checkIconSOTA"
        Me.checkIconSOTA.Size = New System.Drawing.Size(62, 22)
        Me.checkIconSOTA.TabIndex = 24
        Me.checkIconSOTA.Text = "SOTA"
        Me.checkIconSOTA.UseVisualStyleBackColor = True
        '
        'checkIconIOTA
        '
        Me.checkIconIOTA.AutoSize = True
        Me.checkIconIOTA.Location = New System.Drawing.Point(133, 66)
        Me.checkIconIOTA.Name = "checkIconIOTA"
        Me.checkIconIOTA.Size = New System.Drawing.Size(58, 22)
        Me.checkIconIOTA.TabIndex = 23
        Me.checkIconIOTA.Text = "IOTA"
        Me.checkIconIOTA.UseVisualStyleBackColor = True
        '
        'checkIconRAC
        '
        Me.checkIconRAC.AutoSize = True
        Me.checkIconRAC.Location = New System.Drawing.Point(133, 43)
        Me.checkIconRAC.Name = "checkIconRAC"
        Me.checkIconRAC.Size = New System.Drawing.Size(55, 22)
        Me.checkIconRAC.TabIndex = 20
        Me.checkIconRAC.Text = "RAC"
        Me.checkIconRAC.UseVisualStyleBackColor = True
        '
        'checkIconGeneral
        '
        Me.checkIconGeneral.AutoSize = True
        Me.checkIconGeneral.Location = New System.Drawing.Point(133, 134)
        Me.checkIconGeneral.Name = "checkIconGeneral"
        Me.checkIconGeneral.Size = New System.Drawing.Size(70, 22)
        Me.checkIconGeneral.TabIndex = 18
        Me.checkIconGeneral.Text = "General"
        Me.checkIconGeneral.UseVisualStyleBackColor = True
        '
        'checkIconSearch
        '
        Me.checkIconSearch.AutoSize = True
        Me.checkIconSearch.Location = New System.Drawing.Point(133, 181)
        Me.checkIconSearch.Name = "checkIconSearch"
        Me.checkIconSearch.Size = New System.Drawing.Size(67, 22)
        Me.checkIconSearch.TabIndex = 17
        Me.checkIconSearch.Text = "Search"
        Me.checkIconSearch.UseVisualStyleBackColor = True
        '
        'checkIconTenTen
        '
        Me.checkIconTenTen.AutoSize = True
        Me.checkIconTenTen.Location = New System.Drawing.Point(6, 66)
        Me.checkIconTenTen.Name = "checkIconTenTen"
        Me.checkIconTenTen.Size = New System.Drawing.Size(60, 22)
        Me.checkIconTenTen.TabIndex = 15
        Me.checkIconTenTen.Text = "10-10"
        Me.checkIconTenTen.UseVisualStyleBackColor = True
        '
        'checkIconAll
        '
        Me.checkIconAll.AutoSize = True
        Me.checkIconAll.Location = New System.Drawing.Point(6, 19)
        Me.checkIconAll.Name = "checkIconAll"
        Me.checkIconAll.Size = New System.Drawing.Size(44, 22)
        Me.checkIconAll.TabIndex = 13
        Me.checkIconAll.Text = "All"
        Me.checkIconAll.UseVisualStyleBackColor = True
        '
        'CheckIconCQ
        '
        Me.CheckIconCQ.AutoSize = True
        Me.CheckIconCQ.Location = New System.Drawing.Point(6, 89)
        Me.CheckIconCQ.Name = "CheckIconCQ"
        Me.CheckIconCQ.Size = New System.Drawing.Size(48, 22)
        Me.CheckIconCQ.TabIndex = 12
        Me.CheckIconCQ.Text = "CQ"
        Me.CheckIconCQ.UseVisualStyleBackColor = True
        '
        'checkIconARRL
        '
        Me.checkIconARRL.AutoSize = True
        Me.checkIconARRL.Location = New System.Drawing.Point(6, 43)
        Me.checkIconARRL.Name = "checkIconARRL"
        Me.checkIconARRL.Size = New System.Drawing.Size(62, 22)
        Me.checkIconARRL.TabIndex = 11
        Me.checkIconARRL.Text = "ARRL"
        Me.checkIconARRL.UseVisualStyleBackColor = True
        '
        'checkIcon070
        '
        Me.checkIcon070.AutoSize = True
        Me.checkIcon070.Location = New System.Drawing.Point(6, 135)
        Me.checkIcon070.Name = "checkIcon070"
        Me.checkIcon070.Size = New System.Drawing.Size(51, 22)
        Me.checkIcon070.TabIndex = 10
        Me.checkIcon070.Text = "070"
        Me.checkIcon070.UseVisualStyleBackColor = True
        '
        'checkIconEPC
        '
        Me.checkIconEPC.AutoSize = True
        Me.checkIconEPC.Location = New System.Drawing.Point(6, 181)
        Me.checkIconEPC.Name = "checkIconEPC"
        Me.checkIconEPC.Size = New System.Drawing.Size(54, 22)
        Me.checkIconEPC.TabIndex = 2
        Me.checkIconEPC.Text = "EPC"
        Me.checkIconEPC.UseVisualStyleBackColor = True
        '
        'checkIconOMISS
        '
        Me.checkIconOMISS.AutoSize = True
        Me.checkIconOMISS.Location = New System.Drawing.Point(6, 158)
        Me.checkIconOMISS.Name = "checkIconOMISS"
        Me.checkIconOMISS.Size = New System.Drawing.Size(67, 22)
        Me.checkIconOMISS.TabIndex = 1
        Me.checkIconOMISS.Text = "OMISS"
        Me.checkIconOMISS.UseVisualStyleBackColor = True
        '
        'groupBands
        '
        Me.groupBands.Controls.Add(Me.checkWas20m)
        Me.groupBands.Controls.Add(Me.CheckWasAll)
        Me.groupBands.Controls.Add(Me.CheckWas125m)
        Me.groupBands.Controls.Add(Me.checkWas17m)
        Me.groupBands.Controls.Add(Me.CheckWas2m)
        Me.groupBands.Controls.Add(Me.CheckWas70cm)
        Me.groupBands.Controls.Add(Me.checkWas6m)
        Me.groupBands.Controls.Add(Me.checkWas160m)
        Me.groupBands.Controls.Add(Me.checkWas80m)
        Me.groupBands.Controls.Add(Me.checkWas60m)
        Me.groupBands.Controls.Add(Me.checkWas40m)
        Me.groupBands.Controls.Add(Me.checkWas30m)
        Me.groupBands.Controls.Add(Me.checkWas15m)
        Me.groupBands.Controls.Add(Me.checkWas12m)
        Me.groupBands.Controls.Add(Me.checkWas10m)
        Me.groupBands.Location = New System.Drawing.Point(251, 25)
        Me.groupBands.Name = "groupBands"
        Me.groupBands.Size = New System.Drawing.Size(134, 217)
        Me.groupBands.TabIndex = 14
        Me.groupBands.TabStop = False
        Me.groupBands.Text = "WAS Summary"
        '
        'checkWas20m
        '
        Me.checkWas20m.AutoSize = True
        Me.checkWas20m.Location = New System.Drawing.Point(67, 66)
        Me.checkWas20m.Name = "checkWas20m"
        Me.checkWas20m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas20m.TabIndex = 4
        Me.checkWas20m.Text = "20M"
        Me.checkWas20m.UseVisualStyleBackColor = True
        '
        'CheckWasAll
        '
        Me.CheckWasAll.AutoSize = True
        Me.CheckWasAll.Location = New System.Drawing.Point(6, 19)
        Me.CheckWasAll.Name = "CheckWasAll"
        Me.CheckWasAll.Size = New System.Drawing.Size(44, 22)
        Me.CheckWasAll.TabIndex = 13
        Me.CheckWasAll.Text = "All"
        Me.CheckWasAll.UseVisualStyleBackColor = True
        '
        'CheckWas125m
        '
        Me.CheckWas125m.AutoSize = True
        Me.CheckWas125m.Location = New System.Drawing.Point(6, 66)
        Me.CheckWas125m.Name = "CheckWas125m"
        Me.CheckWas125m.Size = New System.Drawing.Size(63, 22)
        Me.CheckWas125m.TabIndex = 15
        Me.CheckWas125m.Text = "1.25M"
        Me.CheckWas125m.UseVisualStyleBackColor = True
        '
        'checkWas17m
        '
        Me.checkWas17m.AutoSize = True
        Me.checkWas17m.Location = New System.Drawing.Point(67, 43)
        Me.checkWas17m.Name = "checkWas17m"
        Me.checkWas17m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas17m.TabIndex = 14
        Me.checkWas17m.Text = "17M"
        Me.checkWas17m.UseVisualStyleBackColor = True
        '
        'CheckWas2m
        '
        Me.CheckWas2m.AutoSize = True
        Me.CheckWas2m.Location = New System.Drawing.Point(6, 89)
        Me.CheckWas2m.Name = "CheckWas2m"
        Me.CheckWas2m.Size = New System.Drawing.Size(48, 22)
        Me.CheckWas2m.TabIndex = 12
        Me.CheckWas2m.Text = "2M"
        Me.CheckWas2m.UseVisualStyleBackColor = True
        '
        'CheckWas70cm
        '
        Me.CheckWas70cm.AutoSize = True
        Me.CheckWas70cm.Location = New System.Drawing.Point(6, 43)
        Me.CheckWas70cm.Name = "CheckWas70cm"
        Me.CheckWas70cm.Size = New System.Drawing.Size(61, 22)
        Me.CheckWas70cm.TabIndex = 11
        Me.CheckWas70cm.Text = "70CM"
        Me.CheckWas70cm.UseVisualStyleBackColor = True
        '
        'checkWas6m
        '
        Me.checkWas6m.AutoSize = True
        Me.checkWas6m.Location = New System.Drawing.Point(6, 111)
        Me.checkWas6m.Name = "checkWas6m"
        Me.checkWas6m.Size = New System.Drawing.Size(48, 22)
        Me.checkWas6m.TabIndex = 10
        Me.checkWas6m.Text = "6M"
        Me.checkWas6m.UseVisualStyleBackColor = True
        '
        'checkWas160m
        '
        Me.checkWas160m.AutoSize = True
        Me.checkWas160m.Location = New System.Drawing.Point(67, 178)
        Me.checkWas160m.Name = "checkWas160m"
        Me.checkWas160m.Size = New System.Drawing.Size(60, 22)
        Me.checkWas160m.TabIndex = 9
        Me.checkWas160m.Text = "160M"
        Me.checkWas160m.UseVisualStyleBackColor = True
        '
        'checkWas80m
        '
        Me.checkWas80m.AutoSize = True
        Me.checkWas80m.Location = New System.Drawing.Point(67, 156)
        Me.checkWas80m.Name = "checkWas80m"
        Me.checkWas80m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas80m.TabIndex = 8
        Me.checkWas80m.Text = "80M"
        Me.checkWas80m.UseVisualStyleBackColor = True
        '
        'checkWas60m
        '
        Me.checkWas60m.AutoSize = True
        Me.checkWas60m.Location = New System.Drawing.Point(67, 134)
        Me.checkWas60m.Name = "checkWas60m"
        Me.checkWas60m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas60m.TabIndex = 7
        Me.checkWas60m.Text = "60M"
        Me.checkWas60m.UseVisualStyleBackColor = True
        '
        'checkWas40m
        '
        Me.checkWas40m.AutoSize = True
        Me.checkWas40m.Location = New System.Drawing.Point(67, 111)
        Me.checkWas40m.Name = "checkWas40m"
        Me.checkWas40m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas40m.TabIndex = 6
        Me.checkWas40m.Text = "40M"
        Me.checkWas40m.UseVisualStyleBackColor = True
        '
        'checkWas30m
        '
        Me.checkWas30m.AutoSize = True
        Me.checkWas30m.Location = New System.Drawing.Point(67, 89)
        Me.checkWas30m.Name = "checkWas30m"
        Me.checkWas30m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas30m.TabIndex = 5
        Me.checkWas30m.Text = "30M"
        Me.checkWas30m.UseVisualStyleBackColor = True
        '
        'checkWas15m
        '
        Me.checkWas15m.AutoSize = True
        Me.checkWas15m.Location = New System.Drawing.Point(6, 179)
        Me.checkWas15m.Name = "checkWas15m"
        Me.checkWas15m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas15m.TabIndex = 2
        Me.checkWas15m.Text = "15M"
        Me.checkWas15m.UseVisualStyleBackColor = True
        '
        'checkWas12m
        '
        Me.checkWas12m.AutoSize = True
        Me.checkWas12m.Location = New System.Drawing.Point(6, 157)
        Me.checkWas12m.Name = "checkWas12m"
        Me.checkWas12m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas12m.TabIndex = 1
        Me.checkWas12m.Text = "12M"
        Me.checkWas12m.UseVisualStyleBackColor = True
        '
        'checkWas10m
        '
        Me.checkWas10m.AutoSize = True
        Me.checkWas10m.Location = New System.Drawing.Point(6, 135)
        Me.checkWas10m.Name = "checkWas10m"
        Me.checkWas10m.Size = New System.Drawing.Size(54, 22)
        Me.checkWas10m.TabIndex = 0
        Me.checkWas10m.Text = "10M"
        Me.checkWas10m.UseVisualStyleBackColor = True
        '
        'tabTenTen
        '
        Me.tabTenTen.Controls.Add(Me.GroupBox18)
        Me.tabTenTen.Controls.Add(Me.lbl1010Note)
        Me.tabTenTen.Controls.Add(Me.GroupBox3)
        Me.tabTenTen.Controls.Add(Me.group1010)
        Me.tabTenTen.Location = New System.Drawing.Point(4, 22)
        Me.tabTenTen.Name = "tabTenTen"
        Me.tabTenTen.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTenTen.Size = New System.Drawing.Size(899, 407)
        Me.tabTenTen.TabIndex = 1
        Me.tabTenTen.Text = "10-10"
        Me.tabTenTen.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Label42)
        Me.GroupBox18.Controls.Add(Me.txt1010VolunteersUrl)
        Me.GroupBox18.Location = New System.Drawing.Point(322, 6)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(321, 65)
        Me.GroupBox18.TabIndex = 15
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "10-10 Support Files"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(6, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(73, 13)
        Me.Label42.TabIndex = 24
        Me.Label42.Text = "Volunteers Url"
        '
        'txt1010VolunteersUrl
        '
        Me.txt1010VolunteersUrl.Location = New System.Drawing.Point(9, 32)
        Me.txt1010VolunteersUrl.Name = "txt1010VolunteersUrl"
        Me.txt1010VolunteersUrl.Size = New System.Drawing.Size(299, 20)
        Me.txt1010VolunteersUrl.TabIndex = 23
        Me.txt1010VolunteersUrl.Text = "http://"
        '
        'lbl1010Note
        '
        Me.lbl1010Note.AutoSize = True
        Me.lbl1010Note.Location = New System.Drawing.Point(3, 222)
        Me.lbl1010Note.Name = "lbl1010Note"
        Me.lbl1010Note.Size = New System.Drawing.Size(247, 13)
        Me.lbl1010Note.TabIndex = 14
        Me.lbl1010Note.Text = "Note: ACLog ""Other"" fields are imported as follows:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.radioTenTenImportNo)
        Me.GroupBox3.Controls.Add(Me.radioTenTenImportYes)
        Me.GroupBox3.Location = New System.Drawing.Point(439, 247)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(260, 48)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Import Menu"
        Me.GroupBox3.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(132, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Show 10-10 Import Menu?"
        '
        'radioTenTenImportNo
        '
        Me.radioTenTenImportNo.AutoSize = True
        Me.radioTenTenImportNo.Location = New System.Drawing.Point(207, 15)
        Me.radioTenTenImportNo.Name = "radioTenTenImportNo"
        Me.radioTenTenImportNo.Size = New System.Drawing.Size(42, 18)
        Me.radioTenTenImportNo.TabIndex = 1
        Me.radioTenTenImportNo.TabStop = True
        Me.radioTenTenImportNo.Text = "No"
        Me.radioTenTenImportNo.UseVisualStyleBackColor = True
        '
        'radioTenTenImportYes
        '
        Me.radioTenTenImportYes.AutoSize = True
        Me.radioTenTenImportYes.Location = New System.Drawing.Point(158, 15)
        Me.radioTenTenImportYes.Name = "radioTenTenImportYes"
        Me.radioTenTenImportYes.Size = New System.Drawing.Size(46, 18)
        Me.radioTenTenImportYes.TabIndex = 0
        Me.radioTenTenImportYes.TabStop = True
        Me.radioTenTenImportYes.Text = "Yes"
        Me.radioTenTenImportYes.UseVisualStyleBackColor = True
        '
        'group1010
        '
        Me.group1010.Controls.Add(Me.Label51)
        Me.group1010.Controls.Add(Me.txtTenTenVPNumber)
        Me.group1010.Controls.Add(Me.txtTenTenNumber)
        Me.group1010.Controls.Add(Me.Label52)
        Me.group1010.Controls.Add(Me.Label2)
        Me.group1010.Controls.Add(Me.cmbVPField)
        Me.group1010.Controls.Add(Me.Label1)
        Me.group1010.Controls.Add(Me.txtTenTenVPDate)
        Me.group1010.Controls.Add(Me.txtTenTenDate)
        Me.group1010.Controls.Add(Me.Label3)
        Me.group1010.Location = New System.Drawing.Point(6, 6)
        Me.group1010.Name = "group1010"
        Me.group1010.Size = New System.Drawing.Size(310, 191)
        Me.group1010.TabIndex = 12
        Me.group1010.TabStop = False
        Me.group1010.Text = "10-10 International"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(6, 21)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(74, 13)
        Me.Label51.TabIndex = 7
        Me.Label51.Text = "10-10 Number"
        '
        'txtTenTenVPNumber
        '
        Me.txtTenTenVPNumber.Location = New System.Drawing.Point(151, 37)
        Me.txtTenTenVPNumber.Name = "txtTenTenVPNumber"
        Me.txtTenTenVPNumber.Size = New System.Drawing.Size(105, 20)
        Me.txtTenTenVPNumber.TabIndex = 10
        '
        'txtTenTenNumber
        '
        Me.txtTenTenNumber.Location = New System.Drawing.Point(9, 37)
        Me.txtTenTenNumber.Name = "txtTenTenNumber"
        Me.txtTenTenNumber.Size = New System.Drawing.Size(102, 20)
        Me.txtTenTenNumber.TabIndex = 8
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(148, 21)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(91, 13)
        Me.Label52.TabIndex = 9
        Me.Label52.Text = "10-10 VP Number"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "10-10 Issue Date"
        '
        'cmbVPField
        '
        Me.cmbVPField.FormattingEnabled = True
        Me.cmbVPField.Location = New System.Drawing.Point(6, 158)
        Me.cmbVPField.Name = "cmbVPField"
        Me.cmbVPField.Size = New System.Drawing.Size(289, 21)
        Me.cmbVPField.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select the  field that contains the stations VP Numbers"
        '
        'txtTenTenVPDate
        '
        Me.txtTenTenVPDate.Location = New System.Drawing.Point(151, 89)
        Me.txtTenTenVPDate.Name = "txtTenTenVPDate"
        Me.txtTenTenVPDate.Size = New System.Drawing.Size(105, 20)
        Me.txtTenTenVPDate.TabIndex = 6
        '
        'txtTenTenDate
        '
        Me.txtTenTenDate.Location = New System.Drawing.Point(9, 89)
        Me.txtTenTenDate.Name = "txtTenTenDate"
        Me.txtTenTenDate.Size = New System.Drawing.Size(102, 20)
        Me.txtTenTenDate.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(148, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "10-10VP  Issue Date"
        '
        'tab070Club
        '
        Me.tab070Club.Controls.Add(Me.GroupBox7)
        Me.tab070Club.Controls.Add(Me.lbl070Note)
        Me.tab070Club.Controls.Add(Me.group070)
        Me.tab070Club.Location = New System.Drawing.Point(4, 22)
        Me.tab070Club.Name = "tab070Club"
        Me.tab070Club.Size = New System.Drawing.Size(899, 407)
        Me.tab070Club.TabIndex = 2
        Me.tab070Club.Text = "070 Club"
        Me.tab070Club.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.text070PSKGolf)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Location = New System.Drawing.Point(18, 172)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(385, 70)
        Me.GroupBox7.TabIndex = 16
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "070 Club Files"
        '
        'text070PSKGolf
        '
        Me.text070PSKGolf.Location = New System.Drawing.Point(6, 44)
        Me.text070PSKGolf.Name = "text070PSKGolf"
        Me.text070PSKGolf.Size = New System.Drawing.Size(364, 20)
        Me.text070PSKGolf.TabIndex = 5
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 28)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(94, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "PSK Golf File URL"
        '
        'lbl070Note
        '
        Me.lbl070Note.AutoSize = True
        Me.lbl070Note.Location = New System.Drawing.Point(24, 101)
        Me.lbl070Note.Name = "lbl070Note"
        Me.lbl070Note.Size = New System.Drawing.Size(247, 13)
        Me.lbl070Note.TabIndex = 15
        Me.lbl070Note.Text = "Note: ACLog ""Other"" fields are imported as follows:"
        '
        'group070
        '
        Me.group070.Controls.Add(Me.cmb070Field)
        Me.group070.Controls.Add(Me.Label4)
        Me.group070.Location = New System.Drawing.Point(18, 22)
        Me.group070.Name = "group070"
        Me.group070.Size = New System.Drawing.Size(385, 76)
        Me.group070.TabIndex = 13
        Me.group070.TabStop = False
        Me.group070.Text = "070 Club Field"
        '
        'cmb070Field
        '
        Me.cmb070Field.FormattingEnabled = True
        Me.cmb070Field.Location = New System.Drawing.Point(5, 42)
        Me.cmb070Field.Name = "cmb070Field"
        Me.cmb070Field.Size = New System.Drawing.Size(289, 21)
        Me.cmb070Field.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(259, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Select the field that contains the stations 070 Number"
        '
        'tabOMISS
        '
        Me.tabOMISS.Controls.Add(Me.groupOMISSWAS6B)
        Me.tabOMISS.Controls.Add(Me.groupOMISSWAS5B)
        Me.tabOMISS.Controls.Add(Me.lblOMISSNote)
        Me.tabOMISS.Controls.Add(Me.groupOMISS)
        Me.tabOMISS.Location = New System.Drawing.Point(4, 22)
        Me.tabOMISS.Name = "tabOMISS"
        Me.tabOMISS.Size = New System.Drawing.Size(899, 407)
        Me.tabOMISS.TabIndex = 3
        Me.tabOMISS.Text = "OMISS"
        Me.tabOMISS.UseVisualStyleBackColor = True
        '
        'groupOMISSWAS6B
        '
        Me.groupOMISSWAS6B.Controls.Add(Me.checkOMISSWAS6B20)
        Me.groupOMISSWAS6B.Controls.Add(Me.checkOMISSWAS6B17)
        Me.groupOMISSWAS6B.Controls.Add(Me.checkOMISSWAS6B160)
        Me.groupOMISSWAS6B.Controls.Add(Me.checkOMISSWAS6B80)
        Me.groupOMISSWAS6B.Controls.Add(Me.checkOMISSWAS6B40)
        Me.groupOMISSWAS6B.Controls.Add(Me.checkOMISSWAS6B15)
        Me.groupOMISSWAS6B.Controls.Add(Me.checkOMISSWAS6B10)
        Me.groupOMISSWAS6B.Location = New System.Drawing.Point(410, 15)
        Me.groupOMISSWAS6B.Name = "groupOMISSWAS6B"
        Me.groupOMISSWAS6B.Size = New System.Drawing.Size(85, 180)
        Me.groupOMISSWAS6B.TabIndex = 17
        Me.groupOMISSWAS6B.TabStop = False
        Me.groupOMISSWAS6B.Text = "WAS 6 Band"
        '
        'checkOMISSWAS6B20
        '
        Me.checkOMISSWAS6B20.AutoSize = True
        Me.checkOMISSWAS6B20.Location = New System.Drawing.Point(6, 86)
        Me.checkOMISSWAS6B20.Name = "checkOMISSWAS6B20"
        Me.checkOMISSWAS6B20.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS6B20.TabIndex = 19
        Me.checkOMISSWAS6B20.Text = "20M"
        Me.checkOMISSWAS6B20.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS6B17
        '
        Me.checkOMISSWAS6B17.AutoSize = True
        Me.checkOMISSWAS6B17.Location = New System.Drawing.Point(6, 64)
        Me.checkOMISSWAS6B17.Name = "checkOMISSWAS6B17"
        Me.checkOMISSWAS6B17.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS6B17.TabIndex = 29
        Me.checkOMISSWAS6B17.Text = "17M"
        Me.checkOMISSWAS6B17.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS6B160
        '
        Me.checkOMISSWAS6B160.AutoSize = True
        Me.checkOMISSWAS6B160.Location = New System.Drawing.Point(6, 153)
        Me.checkOMISSWAS6B160.Name = "checkOMISSWAS6B160"
        Me.checkOMISSWAS6B160.Size = New System.Drawing.Size(60, 22)
        Me.checkOMISSWAS6B160.TabIndex = 24
        Me.checkOMISSWAS6B160.Text = "160M"
        Me.checkOMISSWAS6B160.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS6B80
        '
        Me.checkOMISSWAS6B80.AutoSize = True
        Me.checkOMISSWAS6B80.Location = New System.Drawing.Point(6, 131)
        Me.checkOMISSWAS6B80.Name = "checkOMISSWAS6B80"
        Me.checkOMISSWAS6B80.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS6B80.TabIndex = 23
        Me.checkOMISSWAS6B80.Text = "80M"
        Me.checkOMISSWAS6B80.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS6B40
        '
        Me.checkOMISSWAS6B40.AutoSize = True
        Me.checkOMISSWAS6B40.Location = New System.Drawing.Point(6, 108)
        Me.checkOMISSWAS6B40.Name = "checkOMISSWAS6B40"
        Me.checkOMISSWAS6B40.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS6B40.TabIndex = 21
        Me.checkOMISSWAS6B40.Text = "40M"
        Me.checkOMISSWAS6B40.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS6B15
        '
        Me.checkOMISSWAS6B15.AutoSize = True
        Me.checkOMISSWAS6B15.Location = New System.Drawing.Point(6, 42)
        Me.checkOMISSWAS6B15.Name = "checkOMISSWAS6B15"
        Me.checkOMISSWAS6B15.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS6B15.TabIndex = 18
        Me.checkOMISSWAS6B15.Text = "15M"
        Me.checkOMISSWAS6B15.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS6B10
        '
        Me.checkOMISSWAS6B10.AutoSize = True
        Me.checkOMISSWAS6B10.Location = New System.Drawing.Point(6, 19)
        Me.checkOMISSWAS6B10.Name = "checkOMISSWAS6B10"
        Me.checkOMISSWAS6B10.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS6B10.TabIndex = 16
        Me.checkOMISSWAS6B10.Text = "10M"
        Me.checkOMISSWAS6B10.UseVisualStyleBackColor = True
        '
        'groupOMISSWAS5B
        '
        Me.groupOMISSWAS5B.Controls.Add(Me.checkOMISSWAS5B20)
        Me.groupOMISSWAS5B.Controls.Add(Me.checkOMISSWAS5B17)
        Me.groupOMISSWAS5B.Controls.Add(Me.checkOMISSWAS5B160)
        Me.groupOMISSWAS5B.Controls.Add(Me.checkOMISSWAS5B80)
        Me.groupOMISSWAS5B.Controls.Add(Me.checkOMISSWAS5B40)
        Me.groupOMISSWAS5B.Controls.Add(Me.checkOMISSWAS5B15)
        Me.groupOMISSWAS5B.Controls.Add(Me.checkOMISSWAS5B10)
        Me.groupOMISSWAS5B.Location = New System.Drawing.Point(319, 15)
        Me.groupOMISSWAS5B.Name = "groupOMISSWAS5B"
        Me.groupOMISSWAS5B.Size = New System.Drawing.Size(85, 180)
        Me.groupOMISSWAS5B.TabIndex = 16
        Me.groupOMISSWAS5B.TabStop = False
        Me.groupOMISSWAS5B.Text = "WAS 5 Band"
        '
        'checkOMISSWAS5B20
        '
        Me.checkOMISSWAS5B20.AutoSize = True
        Me.checkOMISSWAS5B20.Location = New System.Drawing.Point(6, 86)
        Me.checkOMISSWAS5B20.Name = "checkOMISSWAS5B20"
        Me.checkOMISSWAS5B20.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS5B20.TabIndex = 19
        Me.checkOMISSWAS5B20.Text = "20M"
        Me.checkOMISSWAS5B20.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS5B17
        '
        Me.checkOMISSWAS5B17.AutoSize = True
        Me.checkOMISSWAS5B17.Location = New System.Drawing.Point(6, 64)
        Me.checkOMISSWAS5B17.Name = "checkOMISSWAS5B17"
        Me.checkOMISSWAS5B17.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS5B17.TabIndex = 29
        Me.checkOMISSWAS5B17.Text = "17M"
        Me.checkOMISSWAS5B17.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS5B160
        '
        Me.checkOMISSWAS5B160.AutoSize = True
        Me.checkOMISSWAS5B160.Location = New System.Drawing.Point(6, 153)
        Me.checkOMISSWAS5B160.Name = "checkOMISSWAS5B160"
        Me.checkOMISSWAS5B160.Size = New System.Drawing.Size(60, 22)
        Me.checkOMISSWAS5B160.TabIndex = 24
        Me.checkOMISSWAS5B160.Text = "160M"
        Me.checkOMISSWAS5B160.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS5B80
        '
        Me.checkOMISSWAS5B80.AutoSize = True
        Me.checkOMISSWAS5B80.Location = New System.Drawing.Point(6, 131)
        Me.checkOMISSWAS5B80.Name = "checkOMISSWAS5B80"
        Me.checkOMISSWAS5B80.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS5B80.TabIndex = 23
        Me.checkOMISSWAS5B80.Text = "80M"
        Me.checkOMISSWAS5B80.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS5B40
        '
        Me.checkOMISSWAS5B40.AutoSize = True
        Me.checkOMISSWAS5B40.Location = New System.Drawing.Point(6, 108)
        Me.checkOMISSWAS5B40.Name = "checkOMISSWAS5B40"
        Me.checkOMISSWAS5B40.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS5B40.TabIndex = 21
        Me.checkOMISSWAS5B40.Text = "40M"
        Me.checkOMISSWAS5B40.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS5B15
        '
        Me.checkOMISSWAS5B15.AutoSize = True
        Me.checkOMISSWAS5B15.Location = New System.Drawing.Point(6, 42)
        Me.checkOMISSWAS5B15.Name = "checkOMISSWAS5B15"
        Me.checkOMISSWAS5B15.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS5B15.TabIndex = 18
        Me.checkOMISSWAS5B15.Text = "15M"
        Me.checkOMISSWAS5B15.UseVisualStyleBackColor = True
        '
        'checkOMISSWAS5B10
        '
        Me.checkOMISSWAS5B10.AutoSize = True
        Me.checkOMISSWAS5B10.Location = New System.Drawing.Point(6, 19)
        Me.checkOMISSWAS5B10.Name = "checkOMISSWAS5B10"
        Me.checkOMISSWAS5B10.Size = New System.Drawing.Size(54, 22)
        Me.checkOMISSWAS5B10.TabIndex = 16
        Me.checkOMISSWAS5B10.Text = "10M"
        Me.checkOMISSWAS5B10.UseVisualStyleBackColor = True
        '
        'lblOMISSNote
        '
        Me.lblOMISSNote.AutoSize = True
        Me.lblOMISSNote.Location = New System.Drawing.Point(11, 114)
        Me.lblOMISSNote.Name = "lblOMISSNote"
        Me.lblOMISSNote.Size = New System.Drawing.Size(247, 13)
        Me.lblOMISSNote.TabIndex = 15
        Me.lblOMISSNote.Text = "Note: ACLog ""Other"" fields are imported as follows:"
        '
        'groupOMISS
        '
        Me.groupOMISS.Controls.Add(Me.cmbOMISSField)
        Me.groupOMISS.Controls.Add(Me.Label5)
        Me.groupOMISS.Location = New System.Drawing.Point(14, 15)
        Me.groupOMISS.Name = "groupOMISS"
        Me.groupOMISS.Size = New System.Drawing.Size(299, 71)
        Me.groupOMISS.TabIndex = 14
        Me.groupOMISS.TabStop = False
        Me.groupOMISS.Text = "OMISS Field"
        '
        'cmbOMISSField
        '
        Me.cmbOMISSField.FormattingEnabled = True
        Me.cmbOMISSField.Location = New System.Drawing.Point(5, 43)
        Me.cmbOMISSField.Name = "cmbOMISSField"
        Me.cmbOMISSField.Size = New System.Drawing.Size(289, 21)
        Me.cmbOMISSField.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(275, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Select the field that contains the stations OMISS Number"
        '
        'tabIOTA
        '
        Me.tabIOTA.Controls.Add(Me.txtIOTASouthAmericaUrl)
        Me.tabIOTA.Controls.Add(Me.Label40)
        Me.tabIOTA.Controls.Add(Me.txtIOTAOceaniaUrl)
        Me.tabIOTA.Controls.Add(Me.Label39)
        Me.tabIOTA.Controls.Add(Me.txtIOTANorthAmericaUrl)
        Me.tabIOTA.Controls.Add(Me.Label38)
        Me.tabIOTA.Controls.Add(Me.txtIOTAEuropeUrl)
        Me.tabIOTA.Controls.Add(Me.Label37)
        Me.tabIOTA.Controls.Add(Me.txtIOTAAsiaUrl)
        Me.tabIOTA.Controls.Add(Me.Label36)
        Me.tabIOTA.Controls.Add(Me.txtIOTAAntarcticaUrl)
        Me.tabIOTA.Controls.Add(Me.Label35)
        Me.tabIOTA.Controls.Add(Me.txtIOTAAfricaUrl)
        Me.tabIOTA.Controls.Add(Me.Label34)
        Me.tabIOTA.Controls.Add(Me.txtIOTAWestIndiesUrl)
        Me.tabIOTA.Controls.Add(Me.Label24)
        Me.tabIOTA.Controls.Add(Me.txtIOTAArcticIslesUrl)
        Me.tabIOTA.Controls.Add(Me.Label23)
        Me.tabIOTA.Controls.Add(Me.txtIOTABritishIslesUrl)
        Me.tabIOTA.Controls.Add(Me.Label22)
        Me.tabIOTA.Controls.Add(Me.txtIOTAUrl)
        Me.tabIOTA.Controls.Add(Me.Label21)
        Me.tabIOTA.Location = New System.Drawing.Point(4, 22)
        Me.tabIOTA.Name = "tabIOTA"
        Me.tabIOTA.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIOTA.Size = New System.Drawing.Size(899, 407)
        Me.tabIOTA.TabIndex = 10
        Me.tabIOTA.Text = "IOTA"
        Me.tabIOTA.UseVisualStyleBackColor = True
        '
        'txtIOTASouthAmericaUrl
        '
        Me.txtIOTASouthAmericaUrl.Location = New System.Drawing.Point(366, 100)
        Me.txtIOTASouthAmericaUrl.Name = "txtIOTASouthAmericaUrl"
        Me.txtIOTASouthAmericaUrl.Size = New System.Drawing.Size(312, 20)
        Me.txtIOTASouthAmericaUrl.TabIndex = 23
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(363, 84)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(101, 13)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "South America URL"
        '
        'txtIOTAOceaniaUrl
        '
        Me.txtIOTAOceaniaUrl.Location = New System.Drawing.Point(366, 61)
        Me.txtIOTAOceaniaUrl.Name = "txtIOTAOceaniaUrl"
        Me.txtIOTAOceaniaUrl.Size = New System.Drawing.Size(312, 20)
        Me.txtIOTAOceaniaUrl.TabIndex = 21
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(363, 45)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(72, 13)
        Me.Label39.TabIndex = 20
        Me.Label39.Text = "Oceania URL"
        '
        'txtIOTANorthAmericaUrl
        '
        Me.txtIOTANorthAmericaUrl.Location = New System.Drawing.Point(366, 22)
        Me.txtIOTANorthAmericaUrl.Name = "txtIOTANorthAmericaUrl"
        Me.txtIOTANorthAmericaUrl.Size = New System.Drawing.Size(312, 20)
        Me.txtIOTANorthAmericaUrl.TabIndex = 19
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(363, 6)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(99, 13)
        Me.Label38.TabIndex = 18
        Me.Label38.Text = "North America URL"
        '
        'txtIOTAEuropeUrl
        '
        Me.txtIOTAEuropeUrl.Location = New System.Drawing.Point(10, 295)
        Me.txtIOTAEuropeUrl.Name = "txtIOTAEuropeUrl"
        Me.txtIOTAEuropeUrl.Size = New System.Drawing.Size(312, 20)
        Me.txtIOTAEuropeUrl.TabIndex = 17
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(7, 279)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(66, 13)
        Me.Label37.TabIndex = 16
        Me.Label37.Text = "Europe URL"
        '
        'txtIOTAAsiaUrl
        '
        Me.txtIOTAAsiaUrl.Location = New System.Drawing.Point(10, 256)
        Me.txtIOTAAsiaUrl.Name = "txtIOTAAsiaUrl"
        Me.txtIOTAAsiaUrl.Size = New System.Drawing.Size(312, 20)
        Me.txtIOTAAsiaUrl.TabIndex = 15
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(7, 240)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(52, 13)
        Me.Label36.TabIndex = 14
        Me.Label36.Text = "Asia URL"
        '
        'txtIOTAAntarcticaUrl
        '
        Me.txtIOTAAntarcticaUrl.Location = New System.Drawing.Point(10, 217)
        Me.txtIOTAAntarcticaUrl.Name = "txtIOTAAntarcticaUrl"
        Me.txtIOTAAntarcticaUrl.Size = New System.Drawing.Size(312, 20)
        Me.txtIOTAAntarcticaUrl.TabIndex = 13
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(7, 201)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(80, 13)
        Me.Label35.TabIndex = 12
        Me.Label35.Text = "Antarctica URL"
        '
        'txtIOTAAfricaUrl
        '
        Me.txtIOTAAfricaUrl.Location = New System.Drawing.Point(10, 178)
        Me.txtIOTAAfricaUrl.Name = "txtIOTAAfricaUrl"
        Me.txtIOTAAfricaUrl.Size = New System.Drawing.Size(312, 20)
        Me.txtIOTAAfricaUrl.TabIndex = 11
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(7, 162)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(59, 13)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "Africa URL"
        '
        'txtIOTAWestIndiesUrl
        '
        Me.txtIOTAWestIndiesUrl.Location = New System.Drawing.Point(10, 139)
        Me.txtIOTAWestIndiesUrl.Name = "txtIOTAWestIndiesUrl"
        Me.txtIOTAWestIndiesUrl.Size = New System.Drawing.Size(312, 20)
        Me.txtIOTAWestIndiesUrl.TabIndex = 9
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(7, 123)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(88, 13)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "West Indies URL"
        '
        'txtIOTAArcticIslesUrl
        '
        Me.txtIOTAArcticIslesUrl.Location = New System.Drawing.Point(9, 100)
        Me.txtIOTAArcticIslesUrl.Name = "txtIOTAArcticIslesUrl"
        Me.txtIOTAArcticIslesUrl.Size = New System.Drawing.Size(313, 20)
        Me.txtIOTAArcticIslesUrl.TabIndex = 7
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 84)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(83, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Arctic Isles URL"
        '
        'txtIOTABritishIslesUrl
        '
        Me.txtIOTABritishIslesUrl.Location = New System.Drawing.Point(9, 61)
        Me.txtIOTABritishIslesUrl.Name = "txtIOTABritishIslesUrl"
        Me.txtIOTABritishIslesUrl.Size = New System.Drawing.Size(313, 20)
        Me.txtIOTABritishIslesUrl.TabIndex = 5
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 45)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 13)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "British Isles URL"
        '
        'txtIOTAUrl
        '
        Me.txtIOTAUrl.Location = New System.Drawing.Point(9, 22)
        Me.txtIOTAUrl.Name = "txtIOTAUrl"
        Me.txtIOTAUrl.Size = New System.Drawing.Size(313, 20)
        Me.txtIOTAUrl.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 6)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Short List URL"
        '
        'tabSOTA
        '
        Me.tabSOTA.Controls.Add(Me.txtSOTAUrl)
        Me.tabSOTA.Controls.Add(Me.Label26)
        Me.tabSOTA.Controls.Add(Me.GroupBox13)
        Me.tabSOTA.Location = New System.Drawing.Point(4, 22)
        Me.tabSOTA.Name = "tabSOTA"
        Me.tabSOTA.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSOTA.Size = New System.Drawing.Size(899, 407)
        Me.tabSOTA.TabIndex = 11
        Me.tabSOTA.Text = "SOTA"
        Me.tabSOTA.UseVisualStyleBackColor = True
        '
        'txtSOTAUrl
        '
        Me.txtSOTAUrl.Location = New System.Drawing.Point(17, 135)
        Me.txtSOTAUrl.Name = "txtSOTAUrl"
        Me.txtSOTAUrl.Size = New System.Drawing.Size(598, 20)
        Me.txtSOTAUrl.TabIndex = 17
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(14, 119)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(81, 13)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "Summit list URL"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.cmbSOTAField)
        Me.GroupBox13.Controls.Add(Me.Label25)
        Me.GroupBox13.Location = New System.Drawing.Point(17, 16)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(385, 81)
        Me.GroupBox13.TabIndex = 15
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "SOTA"
        '
        'cmbSOTAField
        '
        Me.cmbSOTAField.FormattingEnabled = True
        Me.cmbSOTAField.Items.AddRange(New Object() {"User Defined 0", "User Defined 1", "User Defined 2", "User Defined 3", "User Defined 4", "User Defined 5", "User Defined 6", "User Defined 7", "User Defined 8", "User Defined 9"})
        Me.cmbSOTAField.Location = New System.Drawing.Point(7, 43)
        Me.cmbSOTAField.Name = "cmbSOTAField"
        Me.cmbSOTAField.Size = New System.Drawing.Size(289, 21)
        Me.cmbSOTAField.TabIndex = 2
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 27)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(273, 13)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "Select the field that contains the stations SOTA Identifier"
        '
        'tabSearch
        '
        Me.tabSearch.Controls.Add(Me.btnSearchDown)
        Me.tabSearch.Controls.Add(Me.btnSearchUp)
        Me.tabSearch.Controls.Add(Me.chkListFields)
        Me.tabSearch.Location = New System.Drawing.Point(4, 22)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.Size = New System.Drawing.Size(899, 407)
        Me.tabSearch.TabIndex = 8
        Me.tabSearch.Text = "Search"
        Me.tabSearch.UseVisualStyleBackColor = True
        '
        'btnSearchDown
        '
        Me.btnSearchDown.Location = New System.Drawing.Point(187, 144)
        Me.btnSearchDown.Name = "btnSearchDown"
        Me.btnSearchDown.Size = New System.Drawing.Size(34, 25)
        Me.btnSearchDown.TabIndex = 54
        Me.btnSearchDown.Text = "Dn"
        Me.btnSearchDown.UseVisualStyleBackColor = True
        '
        'btnSearchUp
        '
        Me.btnSearchUp.Location = New System.Drawing.Point(187, 91)
        Me.btnSearchUp.Name = "btnSearchUp"
        Me.btnSearchUp.Size = New System.Drawing.Size(34, 25)
        Me.btnSearchUp.TabIndex = 53
        Me.btnSearchUp.Text = "Up"
        Me.btnSearchUp.UseVisualStyleBackColor = True
        '
        'chkListFields
        '
        Me.chkListFields.FormattingEnabled = True
        Me.chkListFields.Location = New System.Drawing.Point(16, 34)
        Me.chkListFields.Name = "chkListFields"
        Me.chkListFields.Size = New System.Drawing.Size(155, 199)
        Me.chkListFields.TabIndex = 52
        '
        'tabHRD
        '
        Me.tabHRD.Controls.Add(Me.textHRDUCDBURL)
        Me.tabHRD.Controls.Add(Me.textHRDCountryURL)
        Me.tabHRD.Controls.Add(Me.Label9)
        Me.tabHRD.Controls.Add(Me.Label10)
        Me.tabHRD.Location = New System.Drawing.Point(4, 22)
        Me.tabHRD.Name = "tabHRD"
        Me.tabHRD.Size = New System.Drawing.Size(899, 407)
        Me.tabHRD.TabIndex = 7
        Me.tabHRD.Text = "HRD"
        Me.tabHRD.UseVisualStyleBackColor = True
        '
        'textHRDUCDBURL
        '
        Me.textHRDUCDBURL.Location = New System.Drawing.Point(6, 90)
        Me.textHRDUCDBURL.Name = "textHRDUCDBURL"
        Me.textHRDUCDBURL.Size = New System.Drawing.Size(602, 20)
        Me.textHRDUCDBURL.TabIndex = 7
        '
        'textHRDCountryURL
        '
        Me.textHRDCountryURL.Location = New System.Drawing.Point(6, 37)
        Me.textHRDCountryURL.Name = "textHRDCountryURL"
        Me.textHRDCountryURL.Size = New System.Drawing.Size(602, 20)
        Me.textHRDCountryURL.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(162, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "HRD Unique Call Database URL"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "HRD Country File URL"
        '
        'tabACLog
        '
        Me.tabACLog.Controls.Add(Me.GroupBox9)
        Me.tabACLog.Controls.Add(Me.GroupBox8)
        Me.tabACLog.Controls.Add(Me.GroupBox5)
        Me.tabACLog.Location = New System.Drawing.Point(4, 22)
        Me.tabACLog.Name = "tabACLog"
        Me.tabACLog.Size = New System.Drawing.Size(899, 407)
        Me.tabACLog.TabIndex = 6
        Me.tabACLog.Text = "ACLog"
        Me.tabACLog.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.Label7)
        Me.GroupBox9.Controls.Add(Me.textACLog31PfxURL)
        Me.GroupBox9.Controls.Add(Me.textACLogPath)
        Me.GroupBox9.Controls.Add(Me.textACLog31AdifCntURL)
        Me.GroupBox9.Controls.Add(Me.Label8)
        Me.GroupBox9.Controls.Add(Me.textACLogAdifCntURL)
        Me.GroupBox9.Controls.Add(Me.textACLogPfxURL)
        Me.GroupBox9.Controls.Add(Me.Label12)
        Me.GroupBox9.Controls.Add(Me.textRACUrl)
        Me.GroupBox9.Controls.Add(Me.textFCCUrl)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Location = New System.Drawing.Point(12, 11)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(398, 261)
        Me.GroupBox9.TabIndex = 19
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "ACLog 3.x Only"
        Me.GroupBox9.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Path to ACLog"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(177, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "ADIF Country File URL (ADIFCnt.txt)"
        '
        'textACLog31PfxURL
        '
        Me.textACLog31PfxURL.Location = New System.Drawing.Point(9, 171)
        Me.textACLog31PfxURL.Name = "textACLog31PfxURL"
        Me.textACLog31PfxURL.Size = New System.Drawing.Size(378, 20)
        Me.textACLog31PfxURL.TabIndex = 14
        '
        'textACLogPath
        '
        Me.textACLogPath.Location = New System.Drawing.Point(9, 33)
        Me.textACLogPath.Name = "textACLogPath"
        Me.textACLogPath.Size = New System.Drawing.Size(378, 20)
        Me.textACLogPath.TabIndex = 16
        '
        'textACLog31AdifCntURL
        '
        Me.textACLog31AdifCntURL.Location = New System.Drawing.Point(9, 145)
        Me.textACLog31AdifCntURL.Name = "textACLog31AdifCntURL"
        Me.textACLog31AdifCntURL.Size = New System.Drawing.Size(378, 20)
        Me.textACLog31AdifCntURL.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 105)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(178, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "ARRL Prefixes File URL (arrlpre2.txt)"
        '
        'textACLogAdifCntURL
        '
        Me.textACLogAdifCntURL.Location = New System.Drawing.Point(8, 75)
        Me.textACLogAdifCntURL.Name = "textACLogAdifCntURL"
        Me.textACLogAdifCntURL.Size = New System.Drawing.Size(378, 20)
        Me.textACLogAdifCntURL.TabIndex = 2
        '
        'textACLogPfxURL
        '
        Me.textACLogPfxURL.Location = New System.Drawing.Point(8, 121)
        Me.textACLogPfxURL.Name = "textACLogPfxURL"
        Me.textACLogPfxURL.Size = New System.Drawing.Size(378, 20)
        Me.textACLogPfxURL.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 155)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(101, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "FCC Database URL"
        '
        'textRACUrl
        '
        Me.textRACUrl.Location = New System.Drawing.Point(8, 224)
        Me.textRACUrl.Name = "textRACUrl"
        Me.textRACUrl.Size = New System.Drawing.Size(379, 20)
        Me.textRACUrl.TabIndex = 12
        '
        'textFCCUrl
        '
        Me.textFCCUrl.Location = New System.Drawing.Point(8, 171)
        Me.textFCCUrl.Name = "textFCCUrl"
        Me.textFCCUrl.Size = New System.Drawing.Size(378, 20)
        Me.textFCCUrl.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(5, 208)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 13)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "RAC Database URL"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.cmbACLogQTHField)
        Me.GroupBox8.Location = New System.Drawing.Point(416, 84)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(206, 51)
        Me.GroupBox8.TabIndex = 18
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "QTH Field"
        '
        'cmbACLogQTHField
        '
        Me.cmbACLogQTHField.FormattingEnabled = True
        Me.cmbACLogQTHField.Location = New System.Drawing.Point(6, 19)
        Me.cmbACLogQTHField.Name = "cmbACLogQTHField"
        Me.cmbACLogQTHField.Size = New System.Drawing.Size(194, 21)
        Me.cmbACLogQTHField.TabIndex = 18
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.radioACLogCommentAddressNo)
        Me.GroupBox5.Controls.Add(Me.radioACLogCommentAddressYes)
        Me.GroupBox5.Location = New System.Drawing.Point(416, 11)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(168, 67)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Comment Field as Address?"
        '
        'radioACLogCommentAddressNo
        '
        Me.radioACLogCommentAddressNo.AutoSize = True
        Me.radioACLogCommentAddressNo.Location = New System.Drawing.Point(6, 42)
        Me.radioACLogCommentAddressNo.Name = "radioACLogCommentAddressNo"
        Me.radioACLogCommentAddressNo.Size = New System.Drawing.Size(42, 18)
        Me.radioACLogCommentAddressNo.TabIndex = 1
        Me.radioACLogCommentAddressNo.TabStop = True
        Me.radioACLogCommentAddressNo.Text = "No"
        Me.radioACLogCommentAddressNo.UseVisualStyleBackColor = True
        '
        'radioACLogCommentAddressYes
        '
        Me.radioACLogCommentAddressYes.AutoSize = True
        Me.radioACLogCommentAddressYes.Location = New System.Drawing.Point(6, 19)
        Me.radioACLogCommentAddressYes.Name = "radioACLogCommentAddressYes"
        Me.radioACLogCommentAddressYes.Size = New System.Drawing.Size(46, 18)
        Me.radioACLogCommentAddressYes.TabIndex = 0
        Me.radioACLogCommentAddressYes.TabStop = True
        Me.radioACLogCommentAddressYes.Text = "Yes"
        Me.radioACLogCommentAddressYes.UseVisualStyleBackColor = True
        '
        'tabLogger32
        '
        Me.tabLogger32.Controls.Add(Me.Label32)
        Me.tabLogger32.Controls.Add(Me.txtLogger32Path)
        Me.tabLogger32.Controls.Add(Me.GroupBox15)
        Me.tabLogger32.Controls.Add(Me.GroupBox14)
        Me.tabLogger32.Controls.Add(Me.checkLogger32EnableAudit)
        Me.tabLogger32.Location = New System.Drawing.Point(4, 22)
        Me.tabLogger32.Name = "tabLogger32"
        Me.tabLogger32.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLogger32.Size = New System.Drawing.Size(899, 407)
        Me.tabLogger32.TabIndex = 12
        Me.tabLogger32.Text = "Logger32"
        Me.tabLogger32.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(20, 28)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(76, 13)
        Me.Label32.TabIndex = 17
        Me.Label32.Text = "Logger32 path"
        '
        'txtLogger32Path
        '
        Me.txtLogger32Path.Location = New System.Drawing.Point(23, 44)
        Me.txtLogger32Path.Name = "txtLogger32Path"
        Me.txtLogger32Path.Size = New System.Drawing.Size(275, 20)
        Me.txtLogger32Path.TabIndex = 16
        Me.txtLogger32Path.Text = "C:\Logger32"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label6)
        Me.GroupBox15.Controls.Add(Me.txtLogger32Lat)
        Me.GroupBox15.Controls.Add(Me.Label27)
        Me.GroupBox15.Controls.Add(Me.txtLogger32Lon)
        Me.GroupBox15.Location = New System.Drawing.Point(367, 127)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(169, 124)
        Me.GroupBox15.TabIndex = 8
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "ADIF Fields"
        Me.GroupBox15.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Lat ADIF Field"
        '
        'txtLogger32Lat
        '
        Me.txtLogger32Lat.Location = New System.Drawing.Point(6, 39)
        Me.txtLogger32Lat.Name = "txtLogger32Lat"
        Me.txtLogger32Lat.Size = New System.Drawing.Size(150, 20)
        Me.txtLogger32Lat.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 71)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "Lon ADIF Field"
        '
        'txtLogger32Lon
        '
        Me.txtLogger32Lon.Location = New System.Drawing.Point(9, 87)
        Me.txtLogger32Lon.Name = "txtLogger32Lon"
        Me.txtLogger32Lon.Size = New System.Drawing.Size(150, 20)
        Me.txtLogger32Lon.TabIndex = 1
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.TextBox1)
        Me.GroupBox14.Controls.Add(Me.Label30)
        Me.GroupBox14.Controls.Add(Me.Label28)
        Me.GroupBox14.Controls.Add(Me.Label29)
        Me.GroupBox14.Location = New System.Drawing.Point(367, 6)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(272, 115)
        Me.GroupBox14.TabIndex = 7
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "User Defined Fields"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(15, 19)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(241, 46)
        Me.TextBox1.TabIndex = 10
        Me.TextBox1.Text = "Logger32 user fields start with number 1 and Award Tracker is 0 based therefore a" &
    "ll user fields will be one number lower in Award Tracker.  "
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(12, 94)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(121, 13)
        Me.Label30.TabIndex = 9
        Me.Label30.Text = "User 3 = User Defined 2"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 68)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(121, 13)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "User 1 = User Defined 0"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(12, 81)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(121, 13)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "User 2 = User Defined 1"
        '
        'checkLogger32EnableAudit
        '
        Me.checkLogger32EnableAudit.AutoSize = True
        Me.checkLogger32EnableAudit.Location = New System.Drawing.Point(23, 83)
        Me.checkLogger32EnableAudit.Name = "checkLogger32EnableAudit"
        Me.checkLogger32EnableAudit.Size = New System.Drawing.Size(196, 22)
        Me.checkLogger32EnableAudit.TabIndex = 15
        Me.checkLogger32EnableAudit.Text = "Enable Logger32 ""ADIF audit trail"""
        Me.checkLogger32EnableAudit.UseVisualStyleBackColor = True
        '
        'tabDXLab
        '
        Me.tabDXLab.Controls.Add(Me.GroupBox17)
        Me.tabDXLab.Location = New System.Drawing.Point(4, 22)
        Me.tabDXLab.Name = "tabDXLab"
        Me.tabDXLab.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDXLab.Size = New System.Drawing.Size(899, 407)
        Me.tabDXLab.TabIndex = 13
        Me.tabDXLab.Text = "DXLab"
        Me.tabDXLab.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.cmbDxlab1010)
        Me.GroupBox17.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(206, 51)
        Me.GroupBox17.TabIndex = 19
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "10-10 Field"
        '
        'cmbDxlab1010
        '
        Me.cmbDxlab1010.FormattingEnabled = True
        Me.cmbDxlab1010.Location = New System.Drawing.Point(6, 19)
        Me.cmbDxlab1010.Name = "cmbDxlab1010"
        Me.cmbDxlab1010.Size = New System.Drawing.Size(194, 21)
        Me.cmbDxlab1010.TabIndex = 18
        '
        'tabNetLogger
        '
        Me.tabNetLogger.Controls.Add(Me.Label49)
        Me.tabNetLogger.Controls.Add(Me.Label45)
        Me.tabNetLogger.Controls.Add(Me.GroupBox21)
        Me.tabNetLogger.Controls.Add(Me.Label43)
        Me.tabNetLogger.Controls.Add(Me.Label44)
        Me.tabNetLogger.Location = New System.Drawing.Point(4, 22)
        Me.tabNetLogger.Name = "tabNetLogger"
        Me.tabNetLogger.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNetLogger.Size = New System.Drawing.Size(899, 407)
        Me.tabNetLogger.TabIndex = 15
        Me.tabNetLogger.Text = "NetLogger"
        Me.tabNetLogger.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(38, 234)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(476, 13)
        Me.Label49.TabIndex = 26
        Me.Label49.Text = "Note: For OMISS open the OMISS tab and set the  OMISS Field to User Defined 1."
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(29, 81)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(241, 13)
        Me.Label45.TabIndex = 25
        Me.Label45.Text = "NetLogger Field  =>  Award Tracker Field"
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Label48)
        Me.GroupBox21.Controls.Add(Me.Label47)
        Me.GroupBox21.Controls.Add(Me.Label46)
        Me.GroupBox21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox21.Location = New System.Drawing.Point(32, 112)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(346, 100)
        Me.GroupBox21.TabIndex = 24
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Field Conversion"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(6, 63)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(218, 13)
        Me.Label48.TabIndex = 27
        Me.Label48.Text = "App_NetLogger_Net => USER_DEFINED_2"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(6, 16)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(222, 13)
        Me.Label47.TabIndex = 26
        Me.Label47.Text = "App_NetLogger_Club => USER_DEFINED_0"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(6, 41)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(268, 13)
        Me.Label46.TabIndex = 25
        Me.Label46.Text = "App_NetLogger_ClubmemberId => USER_DEFINED_1"
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(20, 18)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(462, 29)
        Me.Label43.TabIndex = 21
        Me.Label43.Text = "There are not any configuration options here.  Thist tab is just for reference."
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(29, 47)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(359, 34)
        Me.Label44.TabIndex = 20
        Me.Label44.Text = "Award Tracker saves the following fields to User defined fields as listed."
        '
        'tabYB6DX
        '
        Me.tabYB6DX.Controls.Add(Me.GroupBox22)
        Me.tabYB6DX.Location = New System.Drawing.Point(4, 22)
        Me.tabYB6DX.Name = "tabYB6DX"
        Me.tabYB6DX.Padding = New System.Windows.Forms.Padding(3)
        Me.tabYB6DX.Size = New System.Drawing.Size(899, 407)
        Me.tabYB6DX.TabIndex = 16
        Me.tabYB6DX.Text = "YB6 DX"
        Me.tabYB6DX.UseVisualStyleBackColor = True
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.cmbYB6DXField)
        Me.GroupBox22.Location = New System.Drawing.Point(18, 15)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(206, 51)
        Me.GroupBox22.TabIndex = 20
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "YB6DX Field"
        '
        'cmbYB6DXField
        '
        Me.cmbYB6DXField.FormattingEnabled = True
        Me.cmbYB6DXField.Location = New System.Drawing.Point(6, 19)
        Me.cmbYB6DXField.Name = "cmbYB6DXField"
        Me.cmbYB6DXField.Size = New System.Drawing.Size(194, 21)
        Me.cmbYB6DXField.TabIndex = 18
        '
        'btnResetDefaults
        '
        Me.btnResetDefaults.AutoSize = True
        Me.btnResetDefaults.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnResetDefaults.FlatAppearance.BorderSize = 0
        Me.btnResetDefaults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetDefaults.Image = My.Resources.Resources.refresh_button_50px_fw
        Me.btnResetDefaults.Location = New System.Drawing.Point(634, 447)
        Me.btnResetDefaults.Name = "btnResetDefaults"
        Me.btnResetDefaults.Size = New System.Drawing.Size(56, 56)
        Me.btnResetDefaults.TabIndex = 15
        Me.btnResetDefaults.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.AutoSize = True
        Me.btnSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSave.FlatAppearance.BorderSize = 0
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = My.Resources.Resources.save_button_50px_fw
        Me.btnSave.Location = New System.Drawing.Point(209, 447)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(56, 56)
        Me.btnSave.TabIndex = 2
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'frmConfigure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(931, 507)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnResetDefaults)
        Me.Controls.Add(Me.tabsConfigure)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Name = "frmConfigure"
        Me.Text = "Configure"
        Me.tabsConfigure.ResumeLayout(False)
        Me.tabAwardTracker.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.groupBrowser.ResumeLayout(False)
        Me.groupBrowser.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.groupOperator.ResumeLayout(False)
        Me.groupOperator.PerformLayout()
        Me.groupQTHCity.ResumeLayout(False)
        Me.groupQTHCity.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.groupPowerSetting.ResumeLayout(False)
        Me.groupPowerSetting.PerformLayout()
        Me.groupUpdate.ResumeLayout(False)
        Me.groupUpdate.PerformLayout()
        Me.groupDebug.ResumeLayout(False)
        Me.groupDebug.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.tabAwardTrackerSupport.ResumeLayout(False)
        Me.tabAwardTrackerSupport.PerformLayout()
        Me.tabARRL.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.tabGeneral.ResumeLayout(False)
        Me.groupIcons.ResumeLayout(False)
        Me.groupIcons.PerformLayout()
        Me.groupBands.ResumeLayout(False)
        Me.groupBands.PerformLayout()
        Me.tabTenTen.ResumeLayout(False)
        Me.tabTenTen.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.group1010.ResumeLayout(False)
        Me.group1010.PerformLayout()
        Me.tab070Club.ResumeLayout(False)
        Me.tab070Club.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.group070.ResumeLayout(False)
        Me.group070.PerformLayout()
        Me.tabOMISS.ResumeLayout(False)
        Me.tabOMISS.PerformLayout()
        Me.groupOMISSWAS6B.ResumeLayout(False)
        Me.groupOMISSWAS6B.PerformLayout()
        Me.groupOMISSWAS5B.ResumeLayout(False)
        Me.groupOMISSWAS5B.PerformLayout()
        Me.groupOMISS.ResumeLayout(False)
        Me.groupOMISS.PerformLayout()
        Me.tabIOTA.ResumeLayout(False)
        Me.tabIOTA.PerformLayout()
        Me.tabSOTA.ResumeLayout(False)
        Me.tabSOTA.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.tabSearch.ResumeLayout(False)
        Me.tabHRD.ResumeLayout(False)
        Me.tabHRD.PerformLayout()
        Me.tabACLog.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.tabLogger32.ResumeLayout(False)
        Me.tabLogger32.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.tabDXLab.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.tabNetLogger.ResumeLayout(False)
        Me.tabNetLogger.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.tabYB6DX.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
