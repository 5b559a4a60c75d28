Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents TenTenIgnoreUsedListsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportAwardTrackerV1xFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EPCClubToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolRAC As System.Windows.Forms.ToolStripButton
    Friend WithEvents RACToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolARRL As System.Windows.Forms.ToolStripButton
    Friend WithEvents ARRLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents statusRecords As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusPBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents statusDatabase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearDebugLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadDebugLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolCQ As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolIOTA As System.Windows.Forms.ToolStripButton
    Friend WithEvents CQToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IOTAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UpdateSupportFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnlineManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolCountyHunter As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolSOTA As System.Windows.Forms.ToolStripButton
    Friend WithEvents SOTAAwardsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CountyHunterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSearchQueriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolAAC As System.Windows.Forms.ToolStripButton
    Friend WithEvents AsianAfricanConferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AACToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AACAddToUsedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AACViewUsedListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AACIgnoreUsedListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolWAP As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolYb6DX As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TenTenClearUsedListsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
