Option Compare Text

Partial Module modMain

    ''' <summary>
    ''' Reads every saved setting from the current user's Award Tracker registry key into
    ''' module-level variables. It then enables the tools menu for the chosen logger, picks that
    ''' logger's last data file, and loads the ADIF code tables. Option Compare Text makes every
    ''' string = here case-insensitive, so the ToLower/ToUpper calls before the "yes"/"YES" tests do
    ''' not change the result.
    ''' </summary>
    Public Sub LoadSettings()

        ' Only "yes", in any case, marks a first run. Any other value, including an empty one,
        ' gives False, and that lets the Ham Radio Deluxe database load further down go ahead.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "First Run", sErr).ToLower = "yes" Then
            ' Only a value equal to "yes", ignoring case, reaches this line. Ignoring case comes
            ' from Option Compare Text, so "YES" and "Yes" also set firstRun.
            firstRun = True

        Else
            ' Any other stored text lands here, for example "no", "y" or "true". The whole string
            ' must equal "yes", so partial or alternative spellings do not count as a first run.
            firstRun = False

        End If

        'Debug Mode Setting
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Debug", sErr).ToLower = "yes" Then
            ' debugMode is assigned here, ahead of every writeDebug call in this method.
            debugMode = True

        Else
            ' Debug output is off unless the value is exactly "yes" in some case. Later writeDebug
            ' calls in this method are made either way, with True as their second argument.
            debugMode = False

        End If
        ' This is the first log line, and it is written only after both firstRun and debugMode
        ' have been settled. The value is rendered by Boolean.ToString, so it shows as "True" or
        ' "False".
        writeDebug("modMain : LoadSettings : debugMode -> " & debugMode.ToString, True)

        'App Debug Call Sign
        appDebugCall = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Debug Callsign", sErr).ToUpper
        ' Upper-casing makes the stored debug callsign case-consistent whatever case was typed
        ' when it was saved. A lower-case entry is held in capitals.
        writeDebug("modMain : LoadSettings : appDebugCall -> " & appDebugCall, True)

        'App Debug Email
        appDebugEmail = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Debug Email", sErr).ToLower
        ' The email is lower-cased before it is kept, so mixed-case entries collapse to one form
        ' for any later comparison or display.
        writeDebug("modMain : LoadSettings : appDebugEmail -> " & appDebugEmail, True)

        'Format Frequency
        appFormatFreq = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Format Frequency", sErr).ToLower
        ' This setting is kept as a lower-cased string rather than turned into a Boolean as the
        ' yes/no settings are. Code that reads appFormatFreq compares against the text itself.
        writeDebug("modMain : LoadSettings : appFormatFreq -> " & appFormatFreq, True)

        ' Address fields keep the case they were saved with, unlike the callsign (upper-cased) and
        ' the email (lower-cased) above.
        appOpAddress1 = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator Address1", sErr)
        writeDebug("modMain : LoadSettings : appOpAddress1 -> " & appOpAddress1, True)

        ' City, state, zip code and country follow the same pattern as the first address line.
        ' Each is read as-is and logged straight after it is assigned.
        appOpCity = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator City", sErr)
        writeDebug("modMain : LoadSettings : appOpCity -> " & appOpCity, True)

        appOpState = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator State", sErr)
        writeDebug("modMain : LoadSettings : appOpState -> " & appOpState, True)

        ' The zip code stays a string, with no numeric parsing. Leading zeros and letters in
        ' postal codes survive unchanged.
        appOpZp = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator ZipCode", sErr)
        writeDebug("modMain : LoadSettings : appOpZp -> " & appOpZp, True)

        appOpCountry = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator Country", sErr)
        writeDebug("modMain : LoadSettings : appOpCountry -> " & appOpCountry, True)


        'Assume Power on Updates
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Assume TX Power", sErr).ToLower = "yes" Then
            ' The amount is read only when the assumption is on. When it is off, the amount is
            ' forced to 0, so any saved amount is ignored.
            appAssumePower = True
            ' CShort rounds a decimal string ("50.5" gives 50) and throws InvalidCastException for
            ' non-numeric text such as an empty value. It throws OverflowException outside -32768
            ' to 32767. ToLower has no effect on digits.
            appAssumePowerAmt = CShort(ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Assume TX Power Amt", sErr).ToLower)

        Else
            ' This branch runs for any value other than "yes", which includes "no" and an empty
            ' value.
            appAssumePower = False
            ' This reset keeps appAssumePowerAmt from holding a stale value from an earlier call
            ' when the assumption is off. Readers can rely on 0 meaning no assumed power.
            appAssumePowerAmt = 0

        End If
        ' Both power values are logged after the If block, so whichever branch ran, the log shows
        ' the final pair. For example, "True" with 100, or "False" with 0.
        writeDebug("modMain : LoadSettings : appAssumePower -> " & appAssumePower.ToString, True)
        writeDebug("modMain : LoadSettings : appAssumePowerAmt -> " & appAssumePowerAmt.ToString, True)

        'Use Band as Freq
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Use Band as Freq", sErr).ToLower = "yes" Then
            ' This is set only for an exact "yes" in any case. Every other stored value leaves
            ' band-as-frequency off.
            appBandtoFreq = True

        Else
            appBandtoFreq = False

        End If
        ' The setting is logged once after the If/Else, so a single log line covers both outcomes.
        writeDebug("modMain : LoadSettings : appBandtoFreq -> " & appBandtoFreq.ToString, True)

        'Export CSV Headers
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Export CSV Headers", sErr).ToUpper = "YES" Then
            ' This test compares the upper-cased value against "YES". Under Option Compare Text
            ' this accepts exactly the same inputs as the ToLower = "yes" tests above.
            exportCSVHeaders = True
        Else
            ' Headers are off by default, meaning for any stored value other than "yes".
            exportCSVHeaders = False
        End If
        writeDebug("modMain : LoadSettings : exportCSVHeaders -> " & exportCSVHeaders.ToString, True)

        'CSV File Export Delimiter
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "CSV Export Delimiter", sErr).ToLower = "pipe" Then
            ' Under Option Compare Text, "pipe", "Pipe" and "PIPE" all select the pipe character.
            csvExportDelimiter = "|"
        ElseIf ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "CSV Export Delimiter", sErr).ToLower = "tab" Then
            ' The registry is read a second time here, because the first read's result was not
            ' kept. Only when the value is not "pipe" does this test check for "tab".
            csvExportDelimiter = vbTab
        Else
            ' The comma is the fallback for every other value. That includes an empty value and
            ' unknown names such as "semicolon", so an export always gets a delimiter.
            csvExportDelimiter = ","
        End If
        ' When the tab delimiter is chosen, the log line ends with an invisible tab character
        ' rather than a readable name.
        writeDebug("modMain : LoadSettings : csvExportDelimiter -> " & csvExportDelimiter.ToString, True)

        'CSV Export Quotes
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "CSV Export Quotes", sErr).ToLower = "no" Then
            ' The default here is reversed compared with the yes/no settings above. Only an
            ' explicit "no" turns quoting off.
            csvExportQuotes = False
        Else
            ' Any value other than "no", including empty or unrecognised text, keeps quotes on. A
            ' missing or blank setting therefore still produces quoted CSV fields.
            csvExportQuotes = True
        End If

        ' The flag is logged as "True" or "False" after the If block, so it reflects the default
        ' as well as an explicit "no".
        writeDebug("modMain : LoadSettings : csvExportQuotes -> " & csvExportQuotes.ToString, True)


        'Check for Updates
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Check Updates", sErr).ToLower = "yes" Then
            ' Update checking is on only for "yes". Unlike its neighbours, this setting has no
            ' writeDebug line.
            checkUpdates = True
        Else
            checkUpdates = False
        End If

        'Logger Program
        logProgram = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "LogProgram", sErr).ToLower
        ' Lower-casing logProgram makes it match the lower-case literals in the logger branch
        ' below. That holds even if a module with binary comparison later compares it against the
        ' same literals.
        writeDebug("modMain : LoadSettings : logProgram -> " & logProgram.ToString, True)

        'Update File URL
        awardTrackerUrl = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Update File", sErr)
        ' The update URL is stored without any case change. Only the values that are later
        ' compared as keywords are lower- or upper-cased.
        writeDebug("modMain : LoadSettings : awardTrackerUrl -> " & awardTrackerUrl.ToString, True)

        'Support Files Version
        supportVersion = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Support Files Version", sErr)
        writeDebug("modMain : LoadSettings : supportVersion -> " & supportVersion.ToString, True)

        'Web Browser
        appBrowser = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Web Browser", sErr).ToLower
        ' The browser name is lower-cased like logProgram, so it is held in one consistent case
        ' for later comparisons.
        writeDebug("modMain : LoadSettings : appBrowser -> " & appBrowser.ToString, True)

        'Internet Check URL
        urlInternetCheck = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Internet Check", sErr)
        writeDebug("modMain : LoadSettings : awardTrackerUrl -> " & urlInternetCheck.ToString, True)

        'Version File URL
        awardTrackerVerUrl = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Version File", sErr)
        ' The version-file URL keeps its saved case, as the other URL settings do.
        writeDebug("modMain : LoadSettings : awardTrackerVerUrl -> " & awardTrackerVerUrl, True)

        'WAS Summary Bands
        Dim wasList As String = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "WAS Summary Bands", sErr)
        ' The raw pipe-separated text is logged before it is split, so the log shows the exact
        ' stored string rather than the array.
        writeDebug("modMain : LoadSettings : WASSummaryList -> " & wasList.ToString, True)
        ' A pipe-separated value such as "20m|40m|80m" becomes a three-element array. VB Split of
        ' an empty string returns one element holding an empty string, not an empty array.
        WASSummaryList = Split(wasList, "|")

        'Operator List
        operatorList = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator List", sErr)
        ' The operator list stays one unsplit string, unlike the WAS band list just above, which
        ' is turned into an array.
        writeDebug("modMain : LoadSettings : operatorList -> " & operatorList.ToString, True)

        'Show Icon Settings
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon ARRL", sErr).ToUpper = "YES" Then showIconARRL = True : Else showIconARRL = False
        ' The single-line If with ": Else" behaves the same as the multi-line If/Else blocks
        ' above. Each icon flag is True only when its value equals "YES" in any case, so "Y" or
        ' "true" hides the icon.
        writeDebug("modMain : LoadSettings : showIconARRL -> " & showIconARRL.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon TenTen", sErr).ToUpper = "YES" Then showIconTenTen = True : Else showIconTenTen = False
        ' Each icon flag is logged right after it is set, so a failure partway through shows which
        ' icon setting was the last one read.
        writeDebug("modMain : LoadSettings : showIconTenTen -> " & showIconTenTen.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon CQ", sErr).ToUpper = "YES" Then showIconCQ = True : Else showIconCQ = False
        writeDebug("modMain : LoadSettings : showIconCQ -> " & showIconCQ.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon USA-CA", sErr).ToUpper = "YES" Then showIconUSACA = True : Else showIconUSACA = False
        writeDebug("modMain : LoadSettings : showIconUSACA -> " & showIconUSACA.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon 070", sErr).ToUpper = "YES" Then showIcon070 = True : Else showIcon070 = False
        writeDebug("modMain : LoadSettings : showIcon070 -> " & showIcon070.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon OMISS", sErr).ToUpper = "YES" Then showIconOMISS = True : Else showIconOMISS = False
        writeDebug("modMain : LoadSettings : showIconOMISS -> " & showIconOMISS.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon EPC", sErr).ToUpper = "YES" Then showIconEPC = True : Else showIconEPC = False
        writeDebug("modMain : LoadSettings : showIconEPC -> " & showIconEPC.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon RAC", sErr).ToUpper = "YES" Then showIconRAC = True : Else showIconRAC = False
        writeDebug("modMain : LoadSettings : showIconRAC -> " & showIconRAC.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon IOTA", sErr).ToUpper = "YES" Then showIconIOTA = True : Else showIconIOTA = False
        writeDebug("modMain : LoadSettings : showIconIOTA -> " & showIconIOTA.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon AAC", sErr).ToUpper = "YES" Then showIconAAC = True : Else showIconAAC = False
        writeDebug("modMain : LoadSettings : showIconAAC -> " & showIconAAC.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon General", sErr).ToUpper = "YES" Then showIconGeneral = True : Else showIconGeneral = False
        writeDebug("modMain : LoadSettings : showIconGeneral -> " & showIconGeneral.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon Search", sErr).ToUpper = "YES" Then showIconSearch = True : Else showIconSearch = False
        writeDebug("modMain : LoadSettings : showIconSearch -> " & showIconSearch.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon SOTA", sErr).ToUpper = "YES" Then showIconSOTA = True : Else showIconSOTA = False
        writeDebug("modMain : LoadSettings : showIconSOTA -> " & showIconSOTA.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon YB6DX", sErr).ToUpper = "YES" Then showIconYb6dx = True : Else showIconYb6dx = False
        writeDebug("modMain : LoadSettings : showIconYb6dx -> " & showIconYb6dx.ToString, True)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon Print", sErr).ToUpper = "YES" Then showIconPrint = True : Else showIconPrint = False
        ' The print icon follows the same exact-"YES" rule as the other icon flags. A missing or
        ' empty value leaves it hidden.
        writeDebug("modMain : LoadSettings : showIconPrint -> " & showIconPrint.ToString, True)

        'Show Summary QSL
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Summaries", sErr).ToUpper = "YES" Then appShowSummary = True : Else appShowSummary = False
        ' Summaries are shown only for "YES" in any case. Every other value, including empty, sets
        ' appShowSummary to False.
        writeDebug("modMain : LoadSettings : appShowSummary -> " & appShowSummary.ToString, True)

        'HRD Settings

        hrdCountryUrl = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "HRD Country Files URL", sErr)
        ' The download URLs for the first logger's country files and its callsign database are
        ' stored exactly as saved.
        writeDebug("modMain : LoadSettings : hrdCountryUrl -> " & hrdCountryUrl.ToString, True)

        hrdUCDBUrl = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "HRD UCDB URL", sErr)
        writeDebug("modMain : LoadSettings : hrdUCDBUrl -> " & hrdUCDBUrl.ToString, True)

        ' Not read from the registry. It is built by appending a fixed subfolder to the current
        ' user's roaming ApplicationData folder.
        hrdDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Simon Brown, HB9DRV\HRD Logbook"
        ' Because the folder comes from Environment.GetFolderPath, the path follows the current
        ' Windows user. It does not depend on any registry value, so it is set the same way on a
        ' first run too.
        writeDebug("modMain : LoadSettings : hrdDataPath -> " & hrdDataPath.ToString, True)


        'ACLog Settings

        aclogArrlpre2 = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog arrlpre2.txt URL", sErr)
        ' The four ACLog text-file URLs, in two pairs for two file versions, are read raw with no
        ' case change. Each is logged immediately after it is read.
        writeDebug("modMain : LoadSettings : aclogArrlpre2 -> " & aclogArrlpre2.ToString, True)

        aclogADIFCnt = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog ADIFCnt.txt URL", sErr)
        writeDebug("modMain : LoadSettings : aclogADIFCnt -> " & aclogADIFCnt.ToString, True)

        aclog31Arrlpre2 = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog3.1 arrlpre2.txt URL", sErr)
        writeDebug("modMain : LoadSettings : aclog31Arrlpre2 -> " & aclog31Arrlpre2.ToString, True)

        aclog31ADIFCnt = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog3.1 ADIFCnt.txt URL", sErr)
        writeDebug("modMain : LoadSettings : aclog31ADIFCnt -> " & aclog31ADIFCnt.ToString, True)

        ' The sync setting is the only ACLog value in this group that is lower-cased. It is
        ' therefore compared as a keyword rather than used as a path or URL.
        dataSync = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog Sync", sErr).ToLower
        writeDebug("modMain : LoadSettings : dataSync -> " & dataSync.ToString, True)

        aclogFCCUrl = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog FCC Url", sErr)
        writeDebug("modMain : LoadSettings : aclogFCCUrl -> " & aclogFCCUrl.ToString, True)

        aclogRACUrl = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog RAC Url", sErr)
        writeDebug("modMain : LoadSettings : aclogRACUrl -> " & aclogRACUrl.ToString, True)

        ' The QTH field name is kept as saved, since it names a field rather than acting as a
        ' yes/no switch.
        aclogQTHField = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog QTH Field", sErr)
        writeDebug("modMain : LoadSettings : aclogQTHField -> " & aclogQTHField.ToString, True)

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog Comment as Address", sErr).ToLower = "yes" Then
            ' This is set only for "yes" in any case. Otherwise the comment field is not treated
            ' as an address.
            aclogComentAddress = True

        Else
            aclogComentAddress = False

        End If
        writeDebug("modMain : LoadSettings : aclogComentAddress -> " & aclogComentAddress.ToString, True)

        ' The ACLog path is read as-is. Unlike the Logger32 path below, nothing else is derived
        ' from it here.
        aclogPath = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog Path", sErr)
        writeDebug("modMain : LoadSettings : aclogPath -> " & aclogPath.ToString, True)


        'CQLog Settings

        cqlogPath = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "CQLog Path", sErr)
        ' The CQLog path is stored and logged with its original case.
        writeDebug("modMain : LoadSettings : cqlogPath -> " & cqlogPath, True)

        'Logger32 Settings

        l32Path = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Logger32 Path", sErr)
        ' l32Path must be read before the derived ini and audit-file paths are built below,
        ' because both are built from it by plain string concatenation.
        writeDebug("modMain : LoadSettings : l32Path -> " & l32Path, True)

        ' The latitude and longitude field names are kept as raw strings, naming fields rather
        ' than holding coordinates.
        l32Lat = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Logger32 Lat Field", sErr)
        writeDebug("modMain : LoadSettings : l32Lat -> " & l32Lat, True)

        l32Lon = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Logger32 Lon Field", sErr)
        writeDebug("modMain : LoadSettings : l32Lon -> " & l32Lon, True)

        ' Derived rather than stored. A Logger32 path of "C:\Logger32" gives
        ' "C:\Logger32\logger32.ini". An empty path gives "\logger32.ini", and a path ending in a
        ' backslash gives a doubled backslash.
        l32IniPath = l32Path + "\logger32.ini"
        ' The audit-file path follows the same concatenation rule as the ini path. A path of
        ' "C:\Logger32" gives "C:\Logger32\ADIF audit trail.txt".
        l32AuditFile = l32Path + "\ADIF audit trail.txt"
        ' No case call is made here, but Option Compare Text still makes "y" match "Y". The whole
        ' value must be that one letter, so "yes" gives False, unlike the "yes" tests elsewhere.
        l32AdifAudit = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Logger32 Enable ADIF audit trail", sErr) = "Y"
        writeDebug("modMain : LoadSettings : l32AdifAudit -> " & l32AdifAudit.ToString, True)

        'NetLogger Settings

        netlogClubMemberId = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "NetLogger ClubMemberId Field", sErr)

        'Build Tools Menu
        frmMain.HamRadioDeluxeToolsToolStripMenuItem.Enabled = False
        frmMain.ACLogToolsToolStripMenuItem.Enabled = False

        ' Both tools menu items were disabled just above, so only the chosen logger's branch can
        ' turn one back on. If logProgram matches no branch, no item is enabled and dataFile keeps
        ' whatever value it already had.
        If logProgram = "ham radio deluxe" Then
            ' Only the first logger's tools item is enabled in this branch, so the ACLog item
            ' stays disabled and is later hidden.
            frmMain.HamRadioDeluxeToolsToolStripMenuItem.Enabled = True

            'If the first time running the application skip loading the Databases because
            ' there is not reliable registry settings in place yet.
            If firstRun = False Then
                'Load the HRD Database
                writeDebug("modMain: LoadSettings: Load Ham Radio Deluxe Database List", True)
                ' The debug lines placed before and after this call bracket it. A log that has the
                ' first line but not the "-> OK" line shows that LoadDatabases did not return
                ' normally.
                LoadDatabases()
                writeDebug("modMain: LoadSettings: Load Ham Radio Deluxe Database List -> OK", True)
            Else
                ' On a first run, this line replaces the database load in the log, so the skip is
                ' visible when debug output is on.
                writeDebug("modMain: LoadSettings: First Run : Skip - Load Ham Radio Deluxe Database List", True)
            End If
            ' Runs on first run as well, even though LoadDatabases was skipped. dataFile is then
            ' taken from dbName at useDatabase, so this call has to come before that lookup.
            checkLastHrdDb()
            ' This is the one branch where dataFile does not come from a registry "last..." value.
            ' Instead it is looked up in dbName at index useDatabase.
            dataFile = dbName(useDatabase)


        ElseIf logProgram = "aclog" Then
            ' In this branch dataFile comes from the registry. Only the ACLog tools item is
            ' enabled, and the other stays off.
            frmMain.ACLogToolsToolStripMenuItem.Enabled = True
            ' Each logger keeps its own last-file value in the registry, so switching loggers
            ' restores the file last used with that logger.
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastACLog", sErr)


        ElseIf logProgram = "log4om" Then
            ' Log4OM enables the same ACLog tools item rather than a separate one. Both the
            ' "aclog" and "log4om" settings therefore show that menu.
            frmMain.ACLogToolsToolStripMenuItem.Enabled = True
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastLog4om", sErr)

        ElseIf logProgram = "logger32" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastLogger32", sErr)

        ElseIf logProgram = "netlogger" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastNetLogger", sErr)

        ElseIf logProgram = "micro log" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastMicroLog", sErr)

        ElseIf logProgram = "psk express" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastPSKExpress", sErr)

        ElseIf logProgram = "adif file" Then
            ' "adif file" and "adif - lotw" read different registry values, so a plain ADIF file
            ' and a LoTW download each remember their own last file.
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastADIFFile", sErr)

        ElseIf logProgram = "adif - lotw" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastLOTWFile", sErr)


        ElseIf logProgram = "dxbase" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastDXBase", sErr)

        ElseIf logProgram = "dxlab" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastDXLab", sErr)

        ElseIf logProgram = "commcat" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastCommCat", sErr)

        ElseIf logProgram = "cqlog" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastCQLog", sErr)

        ElseIf logProgram = "xmlog" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastXMLog", sErr)

        ElseIf logProgram = "swisslog" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastSwisslog", sErr)

        ElseIf logProgram = "qso manager" Then
            dataFile = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastQSOManager", sErr)

        End If

        ' Visibility mirrors Enabled, so an unused tools item is hidden rather than shown greyed
        ' out. For example, "aclog" hides this item and shows the ACLog item.
        frmMain.HamRadioDeluxeToolsToolStripMenuItem.Visible = frmMain.HamRadioDeluxeToolsToolStripMenuItem.Enabled
        ' This makes the ACLog item visible for the "aclog" and "log4om" settings, and hidden for
        ' every other logger.
        frmMain.ACLogToolsToolStripMenuItem.Visible = frmMain.ACLogToolsToolStripMenuItem.Enabled

        ' Logged after the branch, so an unrecognised logger shows the dataFile value left over
        ' from before this method.
        writeDebug("modMain : LoadSettings : dataFile -> " & dataFile, True)

        'Database Fields

        omissField = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "OMISS Field", sErr)
        ' The OMISS field name and the three band fields below are read as raw strings with no
        ' case change.
        writeDebug("modMain : LoadSettings : omissField -> " & omissField, True)

        omissWAS5Band = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "OMISS WAS5Band", sErr)
        writeDebug("modMain : LoadSettings : omissWAS5Band -> " & omissWAS5Band, True)

        omissWAS6Band = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "OMISS WAS6Band", sErr)
        writeDebug("modMain : LoadSettings : omissWAS6Band -> " & omissWAS6Band, True)

        omissWAS7Band = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "OMISS WAS7Band", sErr)
        writeDebug("modMain : LoadSettings : omissWAS7Band -> " & omissWAS7Band, True)

        ' This URL is stored as-is, like the other download URLs read in this method.
        podxsPSKGolfURL = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "070 PSK Golf URL", sErr)
        writeDebug("modMain : LoadSettings : podxsPSKGolfURL -> " & podxsPSKGolfURL, True)

        iotaUrl = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "IOTA URL", sErr)
        writeDebug("modMain : LoadSettings : iotaUrl -> " & iotaUrl, True)

        ' The default QSL type is kept as the saved text, with no validation or case change.
        arrlQslDefault = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ARRL Default Qsl Type", sErr)
        writeDebug("modMain : LoadSettings : arrlQslDefault -> " & arrlQslDefault, True)

        ' The 10-10 numbers and dates are kept as raw strings, with no parsing or case change,
        ' unlike the power amount above.
        tentenNumber = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Number", sErr)
        writeDebug("modMain : LoadSettings : tentennumber -> " & tentenNumber, True)

        tentenVPNumber = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Number", sErr)
        writeDebug("modMain : LoadSettings : tentenVPNumber -> " & tentenVPNumber, True)

        tentenDate = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Date", sErr)
        writeDebug("modMain : LoadSettings : tentenDate -> " & tentenDate, True)

        tentenvpDate = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Date", sErr)
        writeDebug("modMain : LoadSettings : tentenvpDate -> " & tentenvpDate, True)

        tentenvpField = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Field", sErr)
        writeDebug("modMain : LoadSettings : tentenvpField -> " & tentenvpField, True)

        ' The import menu flag uses the same exact-"YES" single-line test as the icon flags. Any
        ' other value leaves it False.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Show Import", sErr).ToUpper = "YES" Then tentenImportMenu = True : Else tentenImportMenu = False
        writeDebug("modMain : LoadSettings : tentenImportMenu -> " & tentenImportMenu.ToString, True)

        ' The SOTA, YB6DX and DXLab field names are read raw and logged one by one.
        sotaField = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "SOTA Field", sErr)
        writeDebug("modMain : LoadSettings : sotaField -> " & sotaField, True)

        yb6dxField = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "YB6DX Field", sErr)
        writeDebug("modMain : LoadSettings : yb6dxField -> " & yb6dxField, True)

        fieldDXLab1010 = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Dxlab 1010 Field", sErr)
        writeDebug("modMain : LoadSettings : fieldDXLab1010 -> " & fieldDXLab1010, True)


        'Load ADIF Codes
        writeDebug("modMain : LoadSettings -> Start modADIF.adifLoadFields", True)
        ' The ADIF tables are loaded after all the settings and the logger branch. They load on
        ' every start, whatever the logger and whether or not this is a first run.
        adifLoadFields()

        writeDebug("modMain : LoadSettings -> Start modADIF.adifLoadCONT", True)
        ' The loaders run one after another, each preceded by its own "Start" log line. If one
        ' throws, the last "Start" line in the log names the loader that was running.
        adifLoadCONT()

        writeDebug("modMain : LoadSettings -> Start modADIF.adifLoadANT_PATH", True)
        adifLoadANT_PATH()

        writeDebug("modMain : LoadSettings -> Start modADIF.adifLoadBAND", True)
        adifLoadBAND()

        writeDebug("modMain : LoadSettings -> Start modADIF.adifLoadMODE", True)
        adifLoadMODE()

        writeDebug("modMain : LoadSettings -> Start modADIF.adifLoadSUBMODE", True)
        adifLoadSUBMODE()

        writeDebug("modMain : LoadSettings -> Start loadDigitalModes", True)
        ' The digital-mode list is loaded last among the tables, after all six ADIF loaders have
        ' returned.
        loadDigitalModes()

        ' With no Try/Catch in this method, this line is logged only if every registry read, the
        ' CShort conversion and each loader above completed without throwing.
        writeDebug("modMain : LoadSettings -> Complete", True)

    End Sub

End Module
