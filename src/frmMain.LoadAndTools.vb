' Starts up the main window and then serves its toolbar and menu commands. On load it settles the
' data folder and version, sets debug mode from the registry and makes sure both Access databases
' exist by copying bundled templates. It then runs settings, database connection and field loading
' in a fixed order, syncs the user's log program and checks support files on the splash form. The
' start-up sync is the same routine as the Refresh Database button. Option Compare Text makes the
' = and <> string comparisons and Select Case in this file ignore case.
Option Compare Text

Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters: both databases are copied into place before LoadSettings and Connect_Database
    ''' run, and the window is shown before the slow database work. A first run leaves early, so
    ''' loadDBFields, the log sync and every support-file check are skipped until a later start.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Load application settings and registry settings
        datapath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Award Tracker\"

        'Set up Local application data path if it does not exist
        If Not Directory.Exists(datapath) Then
            ' If the folder cannot be created, only a message is shown and loading goes on. The
            ' database copy below then fails into its Catch and the application exits.
            Try
                Directory.CreateDirectory(datapath)
            Catch ex As Exception
                MessageBox.Show("Unable to create the Award Tracker application data folder", "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        'appPath
        appPath = Trim(appPath)
        ' Removes a "file:\" prefix of six characters and makes sure the path ends in a backslash.
        ' For example, "file:\C:\Prog" becomes "C:\Prog" here and "C:\Prog\" after the next check.
        If appPath.StartsWith("file:" & "\") Then
            appPath = appPath.Substring(6)
        End If

        If (appPath.EndsWith("\") = False) Then
            appPath = appPath & "\"
        End If

        Dim appVer = My.Application.Info.Version

        appVersion = appVer.Major & "." & appVer.Minor & "." & appVer.Build
        'No longer need appVer
        appVer = Nothing

        ' The splash is an MDI child of this form, so the pre-flight messages written through
        ' updateSplashText appear inside the main window.
        frmSplash.MdiParent = Me
        frmSplash.Show()

        Dim appInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

        sUserName = "Award Tracker " + appVersion

        Try
            ' Only a "Debug" value equal to "yes" under the current user's key turns debug mode
            ' on, in any letter case. Any other value also deletes the previous debug.log. A
            ' failure while reading the value or deleting the file leaves debug mode off.
            If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Debug", sErr).ToLower = "yes" Then
                debugMode = True
            Else
                If File.Exists(datapath & "\debug.log") Then File.Delete(datapath & "\debug.log")
                debugMode = False
            End If
        Catch ex As Exception
            debugMode = False
        End Try

        ' These banner lines mark the start of a session in the debug log.
        writeDebug("===========================================================================", True)
        writeDebug("===================== Application Started =================================", True)
        writeDebug("===========================================================================", True)
        writeDebug("frmMain : frmMain_Load : Award Tracker version -> " & appVersion, True)
        writeDebug("frmMain : frmMain_Load : Application Started -> " & TimeOfDay, True)
        writeDebug("frmMain : frmMain_Load : Data Path -> " & datapath, True)
        writeDebug("frmMain : frmMain_Load : Application Path -> " & appPath, True)

        writeDebug("frmMain : frmMain_Load : Execute -> checkRegistry()", True)
        ' checkRegistry runs before the main window is first shown.
        checkRegistry()

        ' Showing, repainting and pumping messages now puts the main window on screen before the
        ' database copies, connection and sync below hold the UI thread.
        Me.Show()
        Me.Refresh()
        Application.DoEvents()

        ' A missing main database is rebuilt from the template shipped beside the executable. If
        ' that fails, the application is unusable and closes.
        If File.Exists(datapath & "\awardtracker.mdb") = False Then
            writeDebug("frmMain: Check for awardtracker.mdb:  NO -> Create from dbtemplate.db", True)
            Try
                File.Copy(My.Application.Info.DirectoryPath & "\dbtemplate.db", datapath & "\awardtracker.mdb")
            Catch ex As Exception
                MessageBox.Show("Unable to create the Award Tracker database! Award Tracker will now close.",
                                "Award Tracker Fatal Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                writeDebug("frmMain : frmMain_Load : Create awardtracker.mdb failed -> " & ex.Message, True)
                ' Application.Exit returns to this method, so Exit Sub is needed to stop the
                ' remaining load steps from running against a missing database.
                Application.Exit()
                Exit Sub
            End Try
        Else
            writeDebug("frmMain: Check for awardtracker.mdb:  YES -> No action needed", True)
        End If

        'Create the tempdb.mdb database if not exists.
        If File.Exists(datapath & "\tempdb.mdb") = False Then
            ' This copy is not inside a Try, so a failure here raises out of the Load handler
            ' rather than showing a message.
            File.Copy(My.Application.Info.DirectoryPath & "\tempdb.db", datapath & "\tempdb.mdb")
        End If

        writeDebug("frmMain : frmMain_Load : Execute -> LoadSettings()", True)
        ' Both database files exist by this point, so LoadSettings and the connection that follows
        ' can open them.
        LoadSettings()

        writeDebug("frmMain : frmMain_Load : Execute -> showHideMainIcons()", True)
        showHideMainIcons()

        writeDebug("frmMain : frmMain_Load : Execute -> Connect_Database()", True)
        Connect_Database()

        'Performs checks to see if data required is present in the database.
        'This is the later of adding new fields to the database
        checkATDatabase()

        'If not running in debug mode disabled the debug button
        DebugToolStripMenuItem.Enabled = debugMode

        ' Callsign and email are written to the debug log only as diagnostics.
        writeDebug("frmMain: User Callsign -> " & appDebugCall, True)
        writeDebug("frmmain: User Email -> " & appDebugEmail, True)

        'Show import submenu items.
        ImportToolStripMenuItem.Visible = tentenImportMenu

        ' The used-lists menu always starts disabled.
        UsedListsToolStripMenuItem.Enabled = False

        ' Load search fields
        writeDebug("frmMain : frmMain_Load : Execute -> LoadSearchFields()", True)
        LoadSearchFields()

        writeDebug("frmMain : firstRun -> " & firstRun.ToString, True)
        ' On a first run the configuration form is opened and the user is told to choose a log
        ' program. The method then exits, so nothing is synced with an unconfigured program.
        If firstRun = True Then
            frmConfigure.MdiParent = Me
            frmConfigure.Show()
            Me.Refresh()
            MessageBox.Show("It appears that this is the first time you have opened Award Tracker." & ControlChars.NewLine &
                            "You must set the proper log program then save the configuration", "Award Tracker - Notice", MessageBoxButtons.OK)

            Exit Sub
        End If

        ' Field loading runs before the sync call below.
        writeDebug("frmMain : frmMain_Load : Execute -> loadDBFields()", True)
        loadDBFields()

        ' The start-up sync is the one the Refresh Database button runs.
        toolRefreshData_Click(Me, EventArgs.Empty)


        ' statDatabase is shown only after the start-up sync has run.
        statusDatabase.Text = statDatabase

        ' MissingFiles is only ever set to True by the checks below. One missing file is enough to
        ' show the error and skip every update check.
        Dim MissingFiles = False

        ' Makes the splash label and its panel visible before the first pre-flight message is
        ' written.
        frmSplash.lblUpdate.Visible = True

        frmSplash.panelUpdate.Visible = True

        updateSplashText("Begining pre-flight checks")

        'Check for 070 data files
        updateSplashText("Checking for countries.txt")
        ' Each support file is checked the same way: a missing file sets the flag, writes a debug
        ' line and shows "NO" on the splash; otherwise "YES" is shown.
        If File.Exists(datapath & "\countries.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : countries.txt does not exist", True)
            updateSplashText("Checking for countries.txt -> NO")
        Else
            updateSplashText("Checking for countries.txt -> YES")
        End If

        ' Forces the label to repaint between checks while Load holds the UI thread.
        frmSplash.lblUpdate.Refresh()
        If File.Exists(datapath & "\counties.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : counties.txt does not exist", True)
            updateSplashText("Checking for counties.txt -> NO")
        Else
            updateSplashText("Checking for counties.txt -> YES")
        End If

        frmSplash.lblUpdate.Refresh()
        If File.Exists(datapath & "\070pskgolf.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : 070pskgolf.txt does not exist", True)
            updateSplashText("Checking for 070pskgolf.txt -> NO")
        Else
            updateSplashText("Checking for 070pskgolf.txt -> YES")
        End If

        frmSplash.lblUpdate.Refresh()
        ' This check and several after it join the name without a leading backslash. That still
        ' points into the folder because datapath was built with a trailing backslash.
        If File.Exists(datapath & "iotabritishisles.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : iotabritishisles.txt does not exist", True)
            updateSplashText("Checking for iotabritishisles.txt -> NO")
        Else
            updateSplashText("Checking for iotabritishisles.txt -> YES")
        End If

        If File.Exists(datapath & "iotaarcticisles.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : iotaarcticisles.txt does not exist", True)
            updateSplashText("Checking for iotaarcticisles.txt -> NO")
        Else
            updateSplashText("Checking for iotaarcticisles.txt -> YES")
        End If

        If File.Exists(datapath & "iotawestindies.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : iotawestindies.txt does not exist", True)
            updateSplashText("Checking for iotawestindies.txt -> NO")
        Else
            updateSplashText("Checking for iotawestindies.txt -> YES")
        End If

        'SOTA
        If File.Exists(datapath & "sota.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : sota.txt does not exist", True)
            updateSplashText("Checking for sota.txt -> NO")
        Else
            updateSplashText("Checking for sota.txt -> YES")
        End If

        'EPCE Espana
        If File.Exists(datapath & "epcespana.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : epcespana.txt does not exist", True)
            updateSplashText("Checking for epcespana.txt -> NO")
        Else
            updateSplashText("Checking for epcespana.txt -> YES")
        End If

        '10-10 - Volunteer List
        If File.Exists(datapath & "1010volunteers.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : 1010volunteers.txt does not exist", True)
            updateSplashText("Checking for 1010volunteers.txt -> NO")
        Else
            updateSplashText("Checking for 1010volunteers.txt -> YES")
        End If

        ' AAC
        If File.Exists(datapath & "aac-list.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : aac-list.txt does not exist", True)
            updateSplashText("Checking for aac-list.txt -> NO")
        Else
            updateSplashText("Checking for aac-list.txt -> YES")
        End If
        ' End AAC

        'ADIF Support Files
        If File.Exists(datapath & "\adif-fields.txt") = False Then
            ' The ADIF support files are checked exactly like the award lists; each one missing
            ' sets the same flag.
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-fields.txt does not exist", True)
            updateSplashText("Checking for adif-fields.txt -> NO")
        Else
            updateSplashText("Checking for adif-fields.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-data-types.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-data-types.txt does not exist", True)
            updateSplashText("Checking for adif-data-types.txt -> NO")
        Else
            updateSplashText("Checking for adif-data-types.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-ant_path.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-ant_path.txt does not exist", True)
            updateSplashText("Checking for adif-enum-ant_path.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-ant_path.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-arrl_sect.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-arrl_sect.txt does not exist", True)
            updateSplashText("Checking for adif-enum-arrl_sect.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-arrl_sect.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-band.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-band.txt does not exist", True)
            updateSplashText("Checking for adif-enum-band.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-band.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-cont.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-cont.txt does not exist", True)
            updateSplashText("Checking for adif-enum-cont.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-cont.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-contest_id.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-contest_id.txt does not exist", True)
            updateSplashText("Checking for adif-enum-contest_id.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-contest_id.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-prop_mode.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-prop_mode.txt does not exist", True)
            updateSplashText("Checking for adif-enum-prop_mode.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-prop_mode.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-qsl_rcvd.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-qsl_rcvd.txt does not exist", True)
            updateSplashText("Checking for adif-enum-qsl_rcvd.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-qsl_rcvd.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-qsl_sent.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-qsl_sent.txt does not exist", True)
            updateSplashText("Checking for adif-enum-qsl_sent.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-qsl_sent.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-qsl_via.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-qsl_via.txt does not exist", True)
            updateSplashText("Checking for adif-enum-qsl_via.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-qsl_via.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-qso_complete.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-qso_complete.txt does not exist", True)
            updateSplashText("Checking for adif-enum-qso_complete.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-qso_complete.txt -> YES")
        End If

        If File.Exists(datapath & "\adif-enum-qso_upload_status.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-qso_upload_status.txt does not exist", True)
            updateSplashText("Checking for adif-enum-qso_upload_status.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-qso_upload_status.txt -> YES")
        End If

        'adif-enum-region.txt
        If File.Exists(datapath & "\adif-enum-region.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-region.txt does not exist", True)
            updateSplashText("Checking for adif-enum-region.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-region.txt -> YES")
        End If

        'adif-enum-modes.txt 1/31/2020
        If File.Exists(datapath & "\adif-enum-modes.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-modes.txt does not exist", True)
            updateSplashText("Checking for adif-enum-modes.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-modes.txt -> YES")
        End If

        'adif-enum-submode.txt 1/31/2020
        If File.Exists(datapath & "\adif-enum-submode.txt") = False Then
            MissingFiles = True
            writeDebug("frmMain : frmMain_Load : frmMain_Load : adif-enum-submode.txt does not exist", True)
            updateSplashText("Checking for adif-enum-submode.txt -> NO")
        Else
            updateSplashText("Checking for adif-enum-submode.txt -> YES")
        End If

        ' The red text stays because no updateSplashText call follows, and that call resets the
        ' colour to black. The support-files button gives the user a way to fetch the missing
        ' files.
        If MissingFiles Then
            frmSplash.lblUpdate.ForeColor = Color.Red
            frmSplash.lblUpdate.Text = "One or more support files are missing" & vbCrLf &
                "Click on 'Update Support Files' to resolve this error"

            frmSplash.panelUpdate.Visible = True
            frmSplash.btnSupportFiles.Visible = True
        Else
            ' Update checks run only when every support file is present and checkUpdates is set.
            ' The internet check runs first, so an offline start skips both version calls and only
            ' logs the failure.
            If checkUpdates = True Then
                updateSplashText("Checking for internet access")
                If checkInternet() Then
                    updateSplashText("Checking for internet access -> OK")
                    writeDebug("frmMain : frmMain_Load : Execute -> versionCheck.updateLatestVersions()", True)
                    updateSplashText("Checking for support file updates")
                    ' Support-file versions are refreshed before the program update check runs.
                    versionCheck.updateLatestVersions()

                    writeDebug("frmMain : frmMain_Load : Execute -> versionCheck.checkForUpdates()", True)
                    updateSplashText("Checking for Award Tracker updates")
                    versionCheck.checkForUpdates(False)
                Else
                    writeDebug("frmMain : frmMain_Load : Notice -> Unable to connect to the internet", True)
                    updateSplashText("Checking for internet access -> Failed")
                End If
            Else
                ' The "complete" message is shown only when update checking is off; the online
                ' path ends on its last update message instead.
                updateSplashText("Award Tracker pre-flight checks complete")
            End If
        End If

        writeDebug("frmMain : frmMain_Load -> Finished", True)

    End Sub


    ''' <summary>
    ''' Writes a message to the splash label in black, which clears any earlier red error colour.
    ''' Refresh is needed because the caller holds the UI thread, so the label would not otherwise
    ''' repaint until Load finished.
    ''' </summary>
    Private Sub updateSplashText(theText As String)
        writeDebug("frmMain : updateSplashText -> Started", True)
        writeDebug("frmMain : updateSplashText : theText -> " & theText, True)
        frmSplash.lblUpdate.ForeColor = Color.Black
        frmSplash.lblUpdate.Text = theText
        frmSplash.lblUpdate.Refresh()
        writeDebug("frmMain : updateSplashText -> Complete", True)
    End Sub

    ''' <summary>
    ''' Loads the log of the current program again, as the start does.
    ''' </summary>
    Private Sub toolRefreshData_Click(sender As Object, e As EventArgs) Handles toolRefreshData.Click
        ' dataSync is compared to "load" without regard to case, because Option Compare Text
        ' applies. Under the same rule, dataFile <> Nothing treats Nothing as an empty string, so
        ' the test fails for both an unset and an empty dataFile. The And operators evaluate every
        ' part of the condition.
        writeDebug("frmMain : Sync data option -> " & dataSync, True)
        ' Ham Radio Deluxe is excluded here and handled in the Else branch, where dataFile is not
        ' checked. The other programs only sync when a dataFile is set (Connect_Database's
        ' populateDbStatus has already turned "0" into Nothing). A logProgram value not listed
        ' below loads nothing.
        If dataSync = "load" And logProgram <> "ham radio deluxe" And dataFile <> "0" And dataFile <> Nothing Then
            ' The loading form is shown and the main window repainted before the sync call, which
            ' runs on the UI thread.
            frmLoadDatabase.MdiParent = Me
            frmLoadDatabase.Show()
            Me.Refresh()

            ' The program name is lowercased, so each Case label must be written in lowercase to
            ' match exactly, including the spaces in "adif - lotw".
            Select Case logProgram.ToLower
                Case "micro log"
                    frmLoadDatabase.syncMicroLog()
                Case "psk express"
                    frmLoadDatabase.syncPSKExpress()
                Case "aclog"
                    frmLoadDatabase.syncACLog4()
                Case "dxlab"
                    frmLoadDatabase.syncDXLab()
                Case "commcat"
                    frmLoadDatabase.syncCommCat()
                Case "cqlog"
                    frmLoadDatabase.syncCQLog()
                Case "dxbase"
                    frmLoadDatabase.syncDXBase()
                Case "xmlog"
                    frmLoadDatabase.syncXMLog()
                Case "adif file"
                    frmLoadDatabase.syncADIFFile()
                Case "adif - lotw"
                    frmLoadDatabase.syncLOTWFile()
                Case "logger32"
                    frmLoadDatabase.syncLogger32()
                    ' For Logger32, a second ADIF audit pass runs after the main sync, and only
                    ' when l32AdifAudit is set.
                    If l32AdifAudit Then frmLoadDatabase.syncLogger32AdifAudit()
                Case "log4om"
                    frmLoadDatabase.syncLog4om()
                Case "netlogger"
                    frmLoadDatabase.syncNetLoggerFile()
                Case "qso manager"
                    frmLoadDatabase.syncQsoManager()
                Case "swisslog"
                    frmLoadDatabase.syncSwisslog()
            End Select
        Else
            ' Ham Radio Deluxe loads here whether or not a dataFile is set.
            If dataSync = "load" And logProgram = "ham radio deluxe" Then
                frmLoadDatabase.MdiParent = Me
                frmLoadDatabase.Show()
                Me.Refresh()
                frmLoadDatabase.syncHamRadioDeluxe()
            Else
                writeDebug("frmMain : frmMain_Load : dataSync -> " & dataSync, True)
                ' This branch is also reached when dataSync is "load" but no dataFile is set. Any
                ' name longer than "aclog" that begins with those five letters gets the notice, in
                ' any letter case; exactly "aclog" does not. Because And evaluates both sides, the
                ' Substring call runs even when the name is exactly "aclog".
                If (logProgram.ToLower <> "aclog") And (logProgram.Substring(0, 5) = "aclog") Then
                    writeDebug("frmMain : frmMain_Load : logProgram is old aclog.  Alerting the user", True)
                    MessageBox.Show("ACLog Support has changed.  Only ACLog v5.x or greater is supported. " &
                                    "If you must use ACLog 3 then please use the ADIF export functions of ACLog.  Version 4 may work but is not supported.", "Award Tracker - Notice",
                                    MessageBoxButtons.OK)

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the other child forms first, then points printDataGridView at the grid of the form
    ''' being opened, so printing acts on the visible form. The OMISS and club handlers below follow
    ''' the same pattern.
    ''' </summary>
    Private Sub toolGeneral_Click(sender As Object, e As EventArgs) Handles toolGeneral.Click
        writeDebug("frmMain : toolGeneral_Click -> Started", True)
        writeDebug("frmMain : toolGeneral_Click : Execute -> hideAllForms()", True)
        hideAllForms()
        printDataGridView = frmGeneral.DataGridView1
        frmGeneral.MdiParent = Me
        frmGeneral.Show()
    End Sub

    ''' <summary>
    ''' Opens the configuration form alone after hiding the others. Unlike the list views, it does
    ''' not change printDataGridView.
    ''' </summary>
    Private Sub toolConfigure_Click(sender As Object, e As EventArgs)
        writeDebug("frmMain : toolConfigure_Click -> Started", True)
        writeDebug("frmMain : toolConfigure_Click : Execute -> hideAllForms()", True)
        hideAllForms()
        frmConfigure.MdiParent = Me
        frmConfigure.Show()
    End Sub

    ''' <summary>
    ''' Both the toolbar button and the menu item lead here, so the two stay in step.
    ''' </summary>
    Private Sub toolOMISS_Click(sender As Object, e As EventArgs) Handles toolOMISS.Click, OMISSToolStripMenuItem.Click
        writeDebug("frmMain : toolOMISS_Click -> Started", True)
        writeDebug("frmMain : toolOMISS_Click : Execute -> hideAllForms()", True)
        hideAllForms()
        writeDebug("frmMain: tool070: Clicked -> Load frmOMISS", True)
        printDataGridView = frmOMISS.DataGridView1
        frmOMISS.MdiParent = Me
        frmOMISS.Show()
        writeDebug("frmMain : toolOMISS_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' The toolbar button and the Club menu item share this handler and open the same form.
    ''' </summary>
    Private Sub tool070_Click(sender As Object, e As EventArgs) Handles tool070.Click, ClubToolStripMenuItem.Click
        writeDebug("frmMain : tool070_Click -> Started", True)
        writeDebug("frmMain : tool070_Click : Execute -> hideAllForms()", True)
        hideAllForms()
        writeDebug("frmMain: tool070: Clicked -> Load frm070", True)
        printDataGridView = frm070.DataGridView1
        frm070.MdiParent = Me
        frm070.Show()
        writeDebug("frmMain : tool070_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' The about box is opened as an MDI child without hiding the other forms.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        writeDebug("frmMain : AboutToolStripMenuItem -> Clicked", True)
        aboutBox.MdiParent = Me
        aboutBox.Show()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        'End the application.
        writeDebug("frmMain: ExitTollStripMenuItem: Clicked -> Exiting Award Tracker", True)
        ' Application.Exit closes every open form and stops the message loop.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Writes a header followed by one ADIF record block for each entry in ADIFRecords, into a file
    ''' the user picks. Nothing is written if the dialog is cancelled.
    ''' </summary>
    Private Sub ADIFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ADIFToolStripMenuItem.Click
        writeDebug("frmMain : ADIFToolStripMenuItem -> Clicked", True)
        Dim saveFileDialog1 As New SaveFileDialog

        Dim adifHeader = ""
        Dim exportFieldsSplit As String()
        Dim adifFields

        saveFileDialog1.Filter = "ADIF Files (*.adi)|*.adi|All filed(*.*)|*.*"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            'ADIF Version and other items go here

            adifHeader = "Award Tracker" & vbCrLf
            ' The lines before the first tag are free text, which ADIF allows ahead of the header
            ' tags.
            adifHeader = adifHeader & ADIFTitle & vbCrLf
            adifHeader = adifHeader & "Generated " & Date.Now.ToString & vbCrLf
            ' In each tag the number is the length of the value: "2.2" has 3 characters and
            ' "awdtracker" has 10.
            adifHeader = adifHeader & "<adif_vers:3>2.2" & vbCrLf
            adifHeader = adifHeader & "<programid:10>awdtracker" & vbCrLf
            ' The length is worked out at run time. For example, appVersion "3.1.7" gives
            ' "<programversion:5>3.1.7".
            adifHeader = adifHeader & "<programversion:" & appVersion.Length & ">" & appVersion & vbCrLf
            ' <eoh> ends the header; record data begins after the blank line.
            adifHeader = adifHeader & "<eoh>" & vbCrLf & vbCrLf
            Cursor.Current = Cursors.WaitCursor

            ' If ADIFRecords is empty, Split returns one empty element and UBound is 0. The loop
            ' below then runs zero times and only the header is written.
            exportFieldsSplit = Split(ADIFRecords, "|")

            ' The stream comes from the dialog's OpenFile. Using flushes and closes it when the
            ' block ends, including when an exception is thrown.
            Using objWriter As New System.IO.StreamWriter(saveFileDialog1.OpenFile)

                objWriter.Write(adifHeader)

                ' The last element of the split is never exported. When ADIFRecords ends with a
                ' separator, as in "CALL|BAND|", Split gives {"CALL","BAND",""} and the loop
                ' covers only indexes 0 and 1, so the empty tail is skipped.
                For i = 0 To UBound(exportFieldsSplit) - 1
                    ' Each split entry is handed to loadADIFData, and whatever text it returns is
                    ' written as it is.
                    adifFields = loadADIFData(exportFieldsSplit(i))
                    objWriter.Write(adifFields)
                Next

            End Using

            ' Restores the normal cursor once the file has been written, before the confirmation
            ' message.
            Cursor.Current = Cursors.Arrow
            writeDebug("frmMain : ADIFToolStripMenuItem_Click : File Saved -> " & Path.GetFileName(saveFileDialog1.FileName), True)

            MessageBox.Show(Path.GetFileName(saveFileDialog1.FileName) & " has been created", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
    End Sub

    ''' <summary>
    ''' Hides the other child forms and opens the ACLog tools form; it does not change
    ''' printDataGridView.
    ''' </summary>
    Private Sub ACLogToolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ACLogToolsToolStripMenuItem.Click
        writeDebug("frmMain: ACLogToolsToolStripMenuItem: Clicked -> Execute hideAllForms", True)
        hideAllForms()
        frmACLogTools.MdiParent = Me
        frmACLogTools.Show()
        writeDebug("frmMain: ACLogToolsToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Opens the Ham Radio Deluxe tools form the same way, leaving printDataGridView as it was.
    ''' </summary>
    Private Sub HamRadioDeluxeToolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HamRadioDeluxeToolsToolStripMenuItem.Click
        writeDebug("frmMain: HamRadioDeluxeToolsToolStripMenuItem: Clicked -> Execute hideAllForms", True)
        hideAllForms()
        frmHRDTools.MdiParent = Me
        frmHRDTools.Show()
        writeDebug("frmMain: HamRadioDeluxeToolsToolStripMenuItem_Click -> Complete", True)
    End Sub

End Class
