' Handles the Awards, Configure and Open menu commands of the main MDI window, each of which
' either clears the workspace or picks a log file, then shows the matching child form through its
' My.Forms default instance. The Open command is the long path. It branches on the shared
' logProgram setting to choose a file filter, stores the chosen path in dataFile and under a
' per-program registry value, and refreshes the database status display. When dataSync is "load",
' it then hands off to the matching sync routine on the load form. Because Option Compare Text is
' set, every Select Case and "=" test on logProgram and dataSync ignores case, so "XMLog" matches
' "xmlog".
Option Compare Text

Imports System.IO
Imports System.Math
Imports ICSharpCode.SharpZipLib
Imports System.Data.SQLite

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '*******************************************************************
    ' The Awards menu from the main menu.
    '*******************************************************************

    Private Sub GeneralAwardsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneralAwardsToolStripMenuItem.Click

        ' Reuses the General toolbar handler so the menu item and the toolbar button take the same
        ' path; sender and e pass straight through.
        toolGeneral_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Shows the awards grid form as an MDI child after hiding the other child forms; the Awards
    ''' menu item below routes here as well.
    ''' </summary>
    Private Sub Tool1010_Click(sender As Object, e As EventArgs) Handles Tool1010.Click

        ' Hide all MDI Forms
        hideAllForms()
        ' Points the shared printDataGridView at this form's grid before Show, so anything that
        ' later prints through that variable works on this grid rather than on the grid of a
        ' previously shown form.
        printDataGridView = My.Forms.frm1010.DataGridView1
        ' Setting MdiParent keeps the form inside the main window; My.Forms hands back the same
        ' default instance on each access, so repeated clicks re-show one form rather than
        ' creating new ones.
        My.Forms.frm1010.MdiParent = Me
        My.Forms.frm1010.Show()

    End Sub

    Private Sub AwardsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AwardsToolStripMenuItem.Click

        ' Same path as the toolbar button, including the printDataGridView assignment.
        Tool1010_Click(sender, e)

    End Sub

    Private Sub ConfigureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigureToolStripMenuItem.Click

        ' Hides the other child forms first so the settings form is the only one visible in the
        ' MDI area.
        hideAllForms()

        ' Configure the settings form as a child form
        My.Forms.frmConfigure.MdiParent = Me

        ' Display the new form
        My.Forms.frmConfigure.Show()

    End Sub

    ''' <summary>
    ''' Public so it can be called from outside this class as well as from the menu; nothing here
    ''' reads sender or e.
    ''' </summary>
    Public Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        writeDebug("frmMain : OpenToolStripMenuItem -> Clicked", True)
        writeDebug("frmMain : OpenToolStripMenuItem : LogProgram Value -> " & logProgram, True)

        ' Ham Radio Deluxe skips the file dialog, the registry updates and the sync step entirely;
        ' its source is chosen on a separate database form instead.
        If logProgram.ToLower = "ham radio deluxe" Then

            writeDebug("frmMain : OpenToolStripMenuItem -> Log program is HRD. Loading the HRD database form", True)
            ' ShowDialog is modal, so this handler waits until the database form closes before it
            ' exits.
            My.Forms.frmDatabase.ShowDialog()
            Exit Sub
        End If

        ' Seeding the dialog with the current dataFile opens it on the last file used; if the user
        ' cancels, dataFile keeps its old value and nothing below runs.
        OpenFileDialog1.FileName = dataFile
        ' Each filter string is made of description and pattern pairs separated by "|". The first
        ' pair is the default view, and every branch ends with an All Files pair so a file with
        ' another extension can still be picked.
        Select Case logProgram

            Case "xmlog"
                OpenFileDialog1.Filter = "Log Files(*.log)|*.log|All Files (*.*)|*.*"

            Case "psk express"
                OpenFileDialog1.Filter = "SQLite Files(*.s3db)|*.s3db|All Files (*.*)|*.*"

            Case "log4om"
                OpenFileDialog1.Filter = "SQLite Files(*.SQLite)|*.SQLite|All Files (*.*)|*.*"

            ' These programs share one database file type, so they share one filter.
            Case "aclog", "dxlab", "commcat", "micro log", "qso manager", "dxbase", "swisslog"
                OpenFileDialog1.Filter = "MDB Files(*.mdb)|*.mdb|All Files (*.*)|*.*"

            Case "adif file", "logger32", "adif - lotw", "netlogger"
                OpenFileDialog1.Filter = "ADIF Files(*.adi)|*.adi|All Files (*.*)|*.*"

            Case "cqlog"
                OpenFileDialog1.Filter = "DBF Files(*.dbf)|*.dbf|All Files (*.*)|*.*"

            ' A program not listed here gets only the All Files filter. It also matches no case in
            ' either later Select block, so it gets no per-program registry value and no sync.
            Case Else
                OpenFileDialog1.Filter = "All Files (*.*)|*.*"

        End Select

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' dataFile is updated before the registry writes, the status refresh and the sync
            ' calls below, which all run after this point.
            dataFile = OpenFileDialog1.FileName
            ' The load form is shown first, but the sync itself is deferred until the registry and
            ' status updates below are done.
            If dataSync = "load" Then
                My.Forms.frmLoadDatabase.MdiParent = Me
                My.Forms.frmLoadDatabase.Show()
                ' Refresh repaints the main window and its child controls right away, so the newly
                ' shown load form is drawn before the work below occupies this handler.
                Refresh()
            End If

            ' Each program records its last file under its own value name in the same registry
            ' key. The filter list above, this list and the sync list below all cover the same
            ' fifteen programs, so adding a program means adding an entry to all three.
            Select Case logProgram

                Case "aclog"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastACLog data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastACLog", dataFile)

                Case "psk express"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastPSKExpress data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastPSKExpress", dataFile)

                Case "adif file"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastADIFFile data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastADIFFile", dataFile)

                Case "adif - lotw"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastLOTWFile data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastLOTWFile", dataFile)

                Case "cqlog"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastCQLog data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastCQLog", dataFile)

                Case "micro log"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastMicroLog data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastMicroLog", dataFile)

                Case "netlogger"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastNetLogger data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastNetLogger", dataFile)

                Case "dxbase"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastDXBase data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastDXBase", dataFile)

                Case "dxlab"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastDXLab data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastDXLab", dataFile)

                Case "commcat"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastCommCat data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastCommCat", dataFile)

                Case "xmlog"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastXmlog data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastXMLog", dataFile)

                Case "logger32"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastLogger32 data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastLogger32", dataFile)

                Case "log4om"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastLog4om data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastLog4om", dataFile)

                Case "swisslog"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastSwisslog data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastSwisslog", dataFile)

                Case "qso manager"
                    writeDebug("frmMain : OpenToolStripMenuItem_Click : Update lastQSOManager data file -> " & dataFile, True)
                    WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastQSOManager", dataFile)
            End Select

            ' This value name is written on every successful pick, whatever logProgram is, in
            ' addition to the per-program value above.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog File", dataFile)
            ' Runs before any sync, so the status display reflects the new file even when dataSync
            ' is not "load".
            populateDbStatus()

            If dataSync = "load" Then

                ' Each case calls the sync routine for that program's format on the load form
                ' shown earlier. The handler does not continue past this block until the called
                ' routine returns.
                Select Case logProgram
                    Case "aclog"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncACLog4()", True)
                        My.Forms.frmLoadDatabase.syncACLog4()
                    Case "dxbase"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncDXBase()", True)
                        My.Forms.frmLoadDatabase.syncDXBase()
                    Case "dxlab"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncDXLab()", True)
                        My.Forms.frmLoadDatabase.syncDXLab()
                    Case "psk express"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncPSKExpress()", True)
                        My.Forms.frmLoadDatabase.syncPSKExpress()
                    Case "adif file"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncADIFFile()", True)
                        My.Forms.frmLoadDatabase.syncADIFFile()
                    Case "adif - lotw"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncLOTWFile()", True)
                        My.Forms.frmLoadDatabase.syncLOTWFile()
                    Case "commcat"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncCommCat()", True)
                        My.Forms.frmLoadDatabase.syncCommCat()
                    Case "cqlog"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncCQLog()", True)
                        My.Forms.frmLoadDatabase.syncCQLog()
                    Case "micro log"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncMicroLog()", True)
                        My.Forms.frmLoadDatabase.syncMicroLog()
                    Case "log4om"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncLog4om()", True)
                        My.Forms.frmLoadDatabase.syncLog4om()
                    Case "netlogger"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncNetLogger()", True)
                        My.Forms.frmLoadDatabase.syncNetLoggerFile()
                    Case "xmlog"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncXMLog()", True)
                        My.Forms.frmLoadDatabase.syncXMLog()
                    Case "logger32"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncLogger32()", True)
                        My.Forms.frmLoadDatabase.syncLogger32()
                        ' For Logger32 only, a second routine runs after syncLogger32 returns, but
                        ' only when the l32AdifAudit flag is set.
                        If l32AdifAudit Then My.Forms.frmLoadDatabase.syncLogger32AdifAudit()
                    Case "swisslog"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncSwisslog()", True)
                        My.Forms.frmLoadDatabase.syncSwisslog()
                    Case "qso manager"
                        writeDebug("frmMain : OpenToolStripMenuItem_Click : Execute -> frmLoadDatabase.syncQsoManager()", True)
                        My.Forms.frmLoadDatabase.syncQsoManager()
                End Select
            End If

        End If

    End Sub

End Class
