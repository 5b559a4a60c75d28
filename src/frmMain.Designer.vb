Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.toolRefreshData = New System.Windows.Forms.ToolStripButton()
        Me.ToolPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolARRL = New System.Windows.Forms.ToolStripButton()
        Me.Tool1010 = New System.Windows.Forms.ToolStripButton()
        Me.ToolCQ = New System.Windows.Forms.ToolStripButton()
        Me.toolCountyHunter = New System.Windows.Forms.ToolStripButton()
        Me.tool070 = New System.Windows.Forms.ToolStripButton()
        Me.toolOMISS = New System.Windows.Forms.ToolStripButton()
        Me.ToolEPC = New System.Windows.Forms.ToolStripButton()
        Me.ToolRAC = New System.Windows.Forms.ToolStripButton()
        Me.toolIOTA = New System.Windows.Forms.ToolStripButton()
        Me.toolSOTA = New System.Windows.Forms.ToolStripButton()
        Me.toolAAC = New System.Windows.Forms.ToolStripButton()
        Me.toolGeneral = New System.Windows.Forms.ToolStripButton()
        Me.toolYb6DX = New System.Windows.Forms.ToolStripButton()
        Me.toolWAP = New System.Windows.Forms.ToolStripButton()
        Me.ToolSearch = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ADIFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CSVDisplayedFieldsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FixedWidthDisplayedFieldsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpdateSupportFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAwards = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClubToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AwardsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ARRLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsianAfricanConferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CountyHunterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EPCClubToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HamRadioNationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IOTAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OMISSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RACToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SOTAAwardsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralAwardsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ACLogToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HamRadioDeluxeToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatabaseSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSearchQueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditSearchQueriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsedListsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenTenUsedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenTenAddtoUsedListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TenTenViewUsedListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TenTenIgnoreUsedListsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TenTenClearUsedListsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportUsedListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AACToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AACAddToUsedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.AACViewUsedListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.AACIgnoreUsedListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnlineManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearDebugLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadDebugLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportAwardTrackerV1xFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.statusRecords = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusPBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.statusDatabase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolRefreshData, Me.ToolPrint, Me.ToolStripSeparator3, Me.ToolARRL, Me.Tool1010, Me.ToolCQ, Me.toolCountyHunter, Me.tool070, Me.toolOMISS, Me.ToolEPC, Me.ToolRAC, Me.toolIOTA, Me.toolSOTA, Me.toolAAC, Me.toolGeneral, Me.toolYb6DX, Me.toolWAP, Me.ToolSearch})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(988, 62)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "European PSK Club"
        '
        'toolRefreshData
        '
        Me.toolRefreshData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolRefreshData.Image = My.Resources.Resources.refresh_button_50px_fw
        Me.toolRefreshData.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolRefreshData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolRefreshData.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolRefreshData.Name = "toolRefreshData"
        Me.toolRefreshData.Size = New System.Drawing.Size(54, 59)
        Me.toolRefreshData.Text = "Refresh Database"
        '
        'ToolPrint
        '
        Me.ToolPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolPrint.Image = My.Resources.Resources.icon_printer_50px_
        Me.ToolPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolPrint.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolPrint.Name = "ToolPrint"
        Me.ToolPrint.Size = New System.Drawing.Size(54, 59)
        Me.ToolPrint.Text = "Print"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 62)
        '
        'ToolARRL
        '
        Me.ToolARRL.AutoSize = False
        Me.ToolARRL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolARRL.Image = My.Resources.Resources.arrl_button_50px_fw
        Me.ToolARRL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolARRL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolARRL.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolARRL.Name = "ToolARRL"
        Me.ToolARRL.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ToolARRL.Size = New System.Drawing.Size(55, 55)
        Me.ToolARRL.ToolTipText = "ARRL Awards"
        '
        'Tool1010
        '
        Me.Tool1010.AutoSize = False
        Me.Tool1010.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tool1010.Image = My.Resources.Resources.ten_ten_button_50px_fw
        Me.Tool1010.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Tool1010.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tool1010.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.Tool1010.Name = "Tool1010"
        Me.Tool1010.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Tool1010.Size = New System.Drawing.Size(55, 55)
        Me.Tool1010.Text = "10-10 Awards"
        '
        'ToolCQ
        '
        Me.ToolCQ.AutoSize = False
        Me.ToolCQ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCQ.Image = My.Resources.Resources.cq_button_50px_fw
        Me.ToolCQ.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolCQ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCQ.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolCQ.Name = "ToolCQ"
        Me.ToolCQ.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ToolCQ.Size = New System.Drawing.Size(55, 55)
        Me.ToolCQ.Text = "ToolCQ"
        Me.ToolCQ.ToolTipText = "CQ Awards"
        '
        'toolCountyHunter
        '
        Me.toolCountyHunter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolCountyHunter.Image = CType(resources.GetObject("toolCountyHunter.Image"), System.Drawing.Image)
        Me.toolCountyHunter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolCountyHunter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolCountyHunter.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolCountyHunter.Name = "toolCountyHunter"
        Me.toolCountyHunter.Size = New System.Drawing.Size(54, 59)
        Me.toolCountyHunter.Text = "County Hunter"
        '
        'tool070
        '
        Me.tool070.AutoSize = False
        Me.tool070.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tool070.Image = My.Resources.Resources._070_club_button_50px_fw
        Me.tool070.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tool070.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tool070.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.tool070.Name = "tool070"
        Me.tool070.Size = New System.Drawing.Size(55, 55)
        Me.tool070.Text = "070 Club Awards"
        '
        'toolOMISS
        '
        Me.toolOMISS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolOMISS.Image = My.Resources.Resources.omiss_button_50px_fw
        Me.toolOMISS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolOMISS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolOMISS.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolOMISS.Name = "toolOMISS"
        Me.toolOMISS.Size = New System.Drawing.Size(54, 59)
        Me.toolOMISS.Text = "OMISS Awards"
        '
        'ToolEPC
        '
        Me.ToolEPC.AutoSize = False
        Me.ToolEPC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolEPC.Image = My.Resources.Resources.epc_button_50px_fw
        Me.ToolEPC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolEPC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolEPC.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolEPC.Name = "ToolEPC"
        Me.ToolEPC.Size = New System.Drawing.Size(54, 57)
        Me.ToolEPC.Text = "European PSK Club Awards"
        '
        'ToolRAC
        '
        Me.ToolRAC.AutoSize = False
        Me.ToolRAC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolRAC.Image = My.Resources.Resources.rac_button_50px_fw
        Me.ToolRAC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolRAC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolRAC.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolRAC.Name = "ToolRAC"
        Me.ToolRAC.Size = New System.Drawing.Size(55, 55)
        Me.ToolRAC.Text = "ToolStripButton1"
        Me.ToolRAC.ToolTipText = "RAC Awards"
        '
        'toolIOTA
        '
        Me.toolIOTA.AutoSize = False
        Me.toolIOTA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolIOTA.Image = My.Resources.Resources.iota_button_50px_fw
        Me.toolIOTA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolIOTA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolIOTA.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolIOTA.Name = "toolIOTA"
        Me.toolIOTA.Size = New System.Drawing.Size(55, 55)
        Me.toolIOTA.Text = "IOTA"
        Me.toolIOTA.ToolTipText = "IOTA Awards"
        '
        'toolSOTA
        '
        Me.toolSOTA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolSOTA.Image = My.Resources.Resources.sota_button
        Me.toolSOTA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolSOTA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSOTA.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolSOTA.Name = "toolSOTA"
        Me.toolSOTA.Size = New System.Drawing.Size(54, 59)
        Me.toolSOTA.Text = "SOTA"
        '
        'toolAAC
        '
        Me.toolAAC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolAAC.Image = My.Resources.Resources.aac_button_50px
        Me.toolAAC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolAAC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolAAC.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolAAC.Name = "toolAAC"
        Me.toolAAC.Size = New System.Drawing.Size(54, 59)
        Me.toolAAC.Text = "Asian-African Conference Award"
        '
        'toolGeneral
        '
        Me.toolGeneral.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolGeneral.Image = My.Resources.Resources.general_button_50px_fw
        Me.toolGeneral.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolGeneral.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolGeneral.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolGeneral.Name = "toolGeneral"
        Me.toolGeneral.Size = New System.Drawing.Size(54, 59)
        Me.toolGeneral.Text = "General Awards"
        '
        'toolYb6DX
        '
        Me.toolYb6DX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolYb6DX.Image = My.Resources.Resources.icon_yb6_dx_com_50px_fw_
        Me.toolYb6DX.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolYb6DX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolYb6DX.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolYb6DX.Name = "toolYb6DX"
        Me.toolYb6DX.Size = New System.Drawing.Size(54, 59)
        Me.toolYb6DX.Text = "YB6 DX Community"
        '
        'toolWAP
        '
        Me.toolWAP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolWAP.Image = My.Resources.Resources.wac_button_50px
        Me.toolWAP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolWAP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolWAP.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.toolWAP.Name = "toolWAP"
        Me.toolWAP.Size = New System.Drawing.Size(54, 59)
        Me.toolWAP.Text = "Worldwide Atlantic Program"
        Me.toolWAP.Visible = False
        '
        'ToolSearch
        '
        Me.ToolSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolSearch.Image = CType(resources.GetObject("ToolSearch.Image"), System.Drawing.Image)
        Me.ToolSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolSearch.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolSearch.Name = "ToolSearch"
        Me.ToolSearch.Size = New System.Drawing.Size(54, 59)
        Me.ToolSearch.Text = "Search Log"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.mnuAwards, Me.mnuSetup, Me.ToolsToolStripMenuItem, Me.UsedListsToolStripMenuItem, Me.HelpToolStripMenuItem, Me.ImportToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(988, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.ExportToolStripMenuItem, Me.toolStripSeparator1, Me.PrintToolStripMenuItem, Me.ToolStripMenuItem3, Me.UpdateSupportFilesToolStripMenuItem, Me.toolStripSeparator2, Me.ToolStripMenuBackup, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(187, 6)
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ADIFToolStripMenuItem, Me.CSVToolStripMenuItem, Me.CSVDisplayedFieldsToolStripMenuItem, Me.FixedWidthDisplayedFieldsToolStripMenuItem})
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ExportToolStripMenuItem.Text = "&Export Results"
        '
        'ADIFToolStripMenuItem
        '
        Me.ADIFToolStripMenuItem.Name = "ADIFToolStripMenuItem"
        Me.ADIFToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ADIFToolStripMenuItem.Text = "&ADIF"
        '
        'CSVToolStripMenuItem
        '
        Me.CSVToolStripMenuItem.Name = "CSVToolStripMenuItem"
        Me.CSVToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.CSVToolStripMenuItem.Text = "CSV (All fields)"
        '
        'CSVDisplayedFieldsToolStripMenuItem
        '
        Me.CSVDisplayedFieldsToolStripMenuItem.Name = "CSVDisplayedFieldsToolStripMenuItem"
        Me.CSVDisplayedFieldsToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.CSVDisplayedFieldsToolStripMenuItem.Text = "CSV (Displayed Fields)"
        '
        'FixedWidthDisplayedFieldsToolStripMenuItem
        '
        Me.FixedWidthDisplayedFieldsToolStripMenuItem.Name = "FixedWidthDisplayedFieldsToolStripMenuItem"
        Me.FixedWidthDisplayedFieldsToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.FixedWidthDisplayedFieldsToolStripMenuItem.Text = "Fixed Width (Displayed Fields)"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(187, 6)
        '
        'UpdateSupportFilesToolStripMenuItem
        '
        Me.UpdateSupportFilesToolStripMenuItem.Name = "UpdateSupportFilesToolStripMenuItem"
        Me.UpdateSupportFilesToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.UpdateSupportFilesToolStripMenuItem.Text = "&Update Support Files"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'ToolStripMenuBackup
        '
        Me.ToolStripMenuBackup.Name = "ToolStripMenuBackup"
        Me.ToolStripMenuBackup.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuBackup.Text = "Backup Award Tracker"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(187, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'mnuAwards
        '
        Me.mnuAwards.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClubToolStripMenuItem, Me.AwardsToolStripMenuItem, Me.ARRLToolStripMenuItem, Me.AsianAfricanConferenceToolStripMenuItem, Me.CountyHunterToolStripMenuItem, Me.CQToolStripMenuItem, Me.EPCClubToolStripMenuItem, Me.HamRadioNationToolStripMenuItem, Me.IOTAToolStripMenuItem, Me.OMISSToolStripMenuItem, Me.RACToolStripMenuItem, Me.SOTAAwardsToolStripMenuItem, Me.GeneralAwardsToolStripMenuItem})
        Me.mnuAwards.Name = "mnuAwards"
        Me.mnuAwards.Size = New System.Drawing.Size(58, 20)
        Me.mnuAwards.Text = "&Awards"
        '
        'ClubToolStripMenuItem
        '
        Me.ClubToolStripMenuItem.Name = "ClubToolStripMenuItem"
        Me.ClubToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ClubToolStripMenuItem.Text = "&070 Club"
        '
        'AwardsToolStripMenuItem
        '
        Me.AwardsToolStripMenuItem.Name = "AwardsToolStripMenuItem"
        Me.AwardsToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AwardsToolStripMenuItem.Text = "&10-10"
        '
        'ARRLToolStripMenuItem
        '
        Me.ARRLToolStripMenuItem.Name = "ARRLToolStripMenuItem"
        Me.ARRLToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ARRLToolStripMenuItem.Text = "&ARRL"
        '
        'AsianAfricanConferenceToolStripMenuItem
        '
        Me.AsianAfricanConferenceToolStripMenuItem.Name = "AsianAfricanConferenceToolStripMenuItem"
        Me.AsianAfricanConferenceToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AsianAfricanConferenceToolStripMenuItem.Text = "Asian-African Conference"
        '
        'CountyHunterToolStripMenuItem
        '
        Me.CountyHunterToolStripMenuItem.Name = "CountyHunterToolStripMenuItem"
        Me.CountyHunterToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CountyHunterToolStripMenuItem.Text = "County Hunter"
        '
        'CQToolStripMenuItem
        '
        Me.CQToolStripMenuItem.Name = "CQToolStripMenuItem"
        Me.CQToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CQToolStripMenuItem.Text = "&CQ"
        '
        'EPCClubToolStripMenuItem
        '
        Me.EPCClubToolStripMenuItem.Name = "EPCClubToolStripMenuItem"
        Me.EPCClubToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.EPCClubToolStripMenuItem.Text = "&EPC Club"
        '
        'HamRadioNationToolStripMenuItem
        '
        Me.HamRadioNationToolStripMenuItem.Name = "HamRadioNationToolStripMenuItem"
        Me.HamRadioNationToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.HamRadioNationToolStripMenuItem.Text = "&Ham Radio Nation"
        '
        'IOTAToolStripMenuItem
        '
        Me.IOTAToolStripMenuItem.Name = "IOTAToolStripMenuItem"
        Me.IOTAToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.IOTAToolStripMenuItem.Text = "&IOTA"
        '
        'OMISSToolStripMenuItem
        '
        Me.OMISSToolStripMenuItem.Name = "OMISSToolStripMenuItem"
        Me.OMISSToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.OMISSToolStripMenuItem.Text = "&OMISS"
        '
        'RACToolStripMenuItem
        '
        Me.RACToolStripMenuItem.Name = "RACToolStripMenuItem"
        Me.RACToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.RACToolStripMenuItem.Text = "&RAC"
        '
        'SOTAAwardsToolStripMenuItem
        '
        Me.SOTAAwardsToolStripMenuItem.Name = "SOTAAwardsToolStripMenuItem"
        Me.SOTAAwardsToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SOTAAwardsToolStripMenuItem.Text = "SOTA"
        '
        'GeneralAwardsToolStripMenuItem
        '
        Me.GeneralAwardsToolStripMenuItem.Name = "GeneralAwardsToolStripMenuItem"
        Me.GeneralAwardsToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.GeneralAwardsToolStripMenuItem.Text = "&General"
        '
        'mnuSetup
        '
        Me.mnuSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigureToolStripMenuItem})
        Me.mnuSetup.Name = "mnuSetup"
        Me.mnuSetup.Size = New System.Drawing.Size(61, 20)
        Me.mnuSetup.Text = "&Settings"
        '
        'ConfigureToolStripMenuItem
        '
        Me.ConfigureToolStripMenuItem.Name = "ConfigureToolStripMenuItem"
        Me.ConfigureToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.ConfigureToolStripMenuItem.Text = "&Configure"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ACLogToolsToolStripMenuItem, Me.HamRadioDeluxeToolsToolStripMenuItem, Me.ToolStripMenuItem1, Me.DatabaseSearchToolStripMenuItem, Me.SaveSearchQueryToolStripMenuItem, Me.EditSearchQueriesToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'ACLogToolsToolStripMenuItem
        '
        Me.ACLogToolsToolStripMenuItem.Enabled = False
        Me.ACLogToolsToolStripMenuItem.Name = "ACLogToolsToolStripMenuItem"
        Me.ACLogToolsToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ACLogToolsToolStripMenuItem.Text = "&ACLog Tools"
        Me.ACLogToolsToolStripMenuItem.Visible = False
        '
        'HamRadioDeluxeToolsToolStripMenuItem
        '
        Me.HamRadioDeluxeToolsToolStripMenuItem.Enabled = False
        Me.HamRadioDeluxeToolsToolStripMenuItem.Name = "HamRadioDeluxeToolsToolStripMenuItem"
        Me.HamRadioDeluxeToolsToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.HamRadioDeluxeToolsToolStripMenuItem.Text = "&Ham Radio Deluxe Tools"
        Me.HamRadioDeluxeToolsToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(199, 6)
        '
        'DatabaseSearchToolStripMenuItem
        '
        Me.DatabaseSearchToolStripMenuItem.Name = "DatabaseSearchToolStripMenuItem"
        Me.DatabaseSearchToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DatabaseSearchToolStripMenuItem.Text = "&Search Log"
        '
        'SaveSearchQueryToolStripMenuItem
        '
        Me.SaveSearchQueryToolStripMenuItem.Enabled = False
        Me.SaveSearchQueryToolStripMenuItem.Name = "SaveSearchQueryToolStripMenuItem"
        Me.SaveSearchQueryToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.SaveSearchQueryToolStripMenuItem.Text = "Save Search &Query"
        '
        'EditSearchQueriesToolStripMenuItem
        '
        Me.EditSearchQueriesToolStripMenuItem.Name = "EditSearchQueriesToolStripMenuItem"
        Me.EditSearchQueriesToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.EditSearchQueriesToolStripMenuItem.Text = "Edit Search Queries"
        '
        'UsedListsToolStripMenuItem
        '
        Me.UsedListsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TenTenUsedToolStripMenuItem, Me.AACToolStripMenuItem})
        Me.UsedListsToolStripMenuItem.Name = "UsedListsToolStripMenuItem"
        Me.UsedListsToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.UsedListsToolStripMenuItem.Text = "Used Lists"
        '
        'TenTenUsedToolStripMenuItem
        '
        Me.TenTenUsedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TenTenAddtoUsedListToolStripMenuItem, Me.ToolStripSeparator4, Me.TenTenViewUsedListToolStripMenuItem, Me.ToolStripSeparator6, Me.TenTenIgnoreUsedListsToolStripMenuItem, Me.ToolStripMenuItem7, Me.TenTenClearUsedListsToolStripMenuItem, Me.ToolStripMenuItem8, Me.ExportUsedListToolStripMenuItem})
        Me.TenTenUsedToolStripMenuItem.Name = "TenTenUsedToolStripMenuItem"
        Me.TenTenUsedToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.TenTenUsedToolStripMenuItem.Text = "10-10"
        '
        'TenTenAddtoUsedListToolStripMenuItem
        '
        Me.TenTenAddtoUsedListToolStripMenuItem.Name = "TenTenAddtoUsedListToolStripMenuItem"
        Me.TenTenAddtoUsedListToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TenTenAddtoUsedListToolStripMenuItem.Text = "Add to Used List"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(160, 6)
        '
        'TenTenViewUsedListToolStripMenuItem
        '
        Me.TenTenViewUsedListToolStripMenuItem.Name = "TenTenViewUsedListToolStripMenuItem"
        Me.TenTenViewUsedListToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TenTenViewUsedListToolStripMenuItem.Text = "View Used List"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(160, 6)
        '
        'TenTenIgnoreUsedListsToolStripMenuItem
        '
        Me.TenTenIgnoreUsedListsToolStripMenuItem.Name = "TenTenIgnoreUsedListsToolStripMenuItem"
        Me.TenTenIgnoreUsedListsToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TenTenIgnoreUsedListsToolStripMenuItem.Text = "Ignore Used Lists"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(160, 6)
        '
        'TenTenClearUsedListsToolStripMenuItem
        '
        Me.TenTenClearUsedListsToolStripMenuItem.Name = "TenTenClearUsedListsToolStripMenuItem"
        Me.TenTenClearUsedListsToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TenTenClearUsedListsToolStripMenuItem.Text = "Clear Used Lists"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(160, 6)
        '
        'ExportUsedListToolStripMenuItem
        '
        Me.ExportUsedListToolStripMenuItem.Name = "ExportUsedListToolStripMenuItem"
        Me.ExportUsedListToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ExportUsedListToolStripMenuItem.Text = "Export Used List"
        '
        'AACToolStripMenuItem
        '
        Me.AACToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AACAddToUsedToolStripMenuItem, Me.ToolStripMenuItem5, Me.AACViewUsedListToolStripMenuItem, Me.ToolStripMenuItem6, Me.AACIgnoreUsedListToolStripMenuItem})
        Me.AACToolStripMenuItem.Name = "AACToolStripMenuItem"
        Me.AACToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.AACToolStripMenuItem.Text = "Asian-African Award"
        '
        'AACAddToUsedToolStripMenuItem
        '
        Me.AACAddToUsedToolStripMenuItem.Name = "AACAddToUsedToolStripMenuItem"
        Me.AACAddToUsedToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AACAddToUsedToolStripMenuItem.Text = "Add to Used List"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(160, 6)
        '
        'AACViewUsedListToolStripMenuItem
        '
        Me.AACViewUsedListToolStripMenuItem.Name = "AACViewUsedListToolStripMenuItem"
        Me.AACViewUsedListToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AACViewUsedListToolStripMenuItem.Text = "View Used List"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(160, 6)
        '
        'AACIgnoreUsedListToolStripMenuItem
        '
        Me.AACIgnoreUsedListToolStripMenuItem.Name = "AACIgnoreUsedListToolStripMenuItem"
        Me.AACIgnoreUsedListToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AACIgnoreUsedListToolStripMenuItem.Text = "Ignore Used Lists"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineManualToolStripMenuItem, Me.ToolStripMenuItem4, Me.DebugToolStripMenuItem, Me.ToolStripMenuItem2, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'OnlineManualToolStripMenuItem
        '
        Me.OnlineManualToolStripMenuItem.Name = "OnlineManualToolStripMenuItem"
        Me.OnlineManualToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OnlineManualToolStripMenuItem.Text = "Online Manual"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(149, 6)
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearDebugLogToolStripMenuItem, Me.UploadDebugLogToolStripMenuItem})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DebugToolStripMenuItem.Text = "&Debug"
        '
        'ClearDebugLogToolStripMenuItem
        '
        Me.ClearDebugLogToolStripMenuItem.Name = "ClearDebugLogToolStripMenuItem"
        Me.ClearDebugLogToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ClearDebugLogToolStripMenuItem.Text = "&Clear Debug Log"
        '
        'UploadDebugLogToolStripMenuItem
        '
        Me.UploadDebugLogToolStripMenuItem.Name = "UploadDebugLogToolStripMenuItem"
        Me.UploadDebugLogToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.UploadDebugLogToolStripMenuItem.Text = "&Upload Debug Log"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(149, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportAwardTrackerV1xFilesToolStripMenuItem})
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.ImportToolStripMenuItem.Text = "Import"
        Me.ImportToolStripMenuItem.Visible = False
        '
        'ImportAwardTrackerV1xFilesToolStripMenuItem
        '
        Me.ImportAwardTrackerV1xFilesToolStripMenuItem.Name = "ImportAwardTrackerV1xFilesToolStripMenuItem"
        Me.ImportAwardTrackerV1xFilesToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ImportAwardTrackerV1xFilesToolStripMenuItem.Text = "&Import Award Tracker for ACLog files"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusRecords, Me.statusPBar, Me.statusDatabase})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 590)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(988, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'statusRecords
        '
        Me.statusRecords.Name = "statusRecords"
        Me.statusRecords.Size = New System.Drawing.Size(175, 17)
        Me.statusRecords.Text = "Displaying       Records"
        '
        'statusPBar
        '
        Me.statusPBar.AutoSize = False
        Me.statusPBar.Name = "statusPBar"
        Me.statusPBar.Size = New System.Drawing.Size(100, 16)
        Me.statusPBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'statusDatabase
        '
        Me.statusDatabase.Name = "statusDatabase"
        Me.statusDatabase.Size = New System.Drawing.Size(91, 17)
        Me.statusDatabase.Text = "Disconnected"
        Me.statusDatabase.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(988, 612)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Award Tracker"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
