Option Compare Text
Option Strict On
Option Explicit On
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Xml
Imports ICSharpCode.SharpZipLib.Zip
Partial Module modMain

#Region "Check Registry"
    ''' <summary>
    ''' Makes sure every per-user setting this program reads exists. A default is written only where
    ''' the stored value reads back empty, so values a user has changed survive restarts. Each check
    ''' uses VB's = against vbNullString, which treats Nothing and "" as equal. An entry that exists
    ''' but holds an empty string therefore counts as missing and gets its default again. The
    ''' function always returns True, so a caller cannot learn from the result whether any write
    ''' took effect.
    ''' </summary>
    Public Function checkRegistry() As Object
        ' Every block below reads one value and writes a default only when the read comes back
        ' empty. The blocks are independent of each other, apart from the update-address rewrites
        ' that must follow their defaults and the one entry checked twice. Nothing here catches
        ' exceptions, so anything thrown partway stops the checks that follow, and the defaults
        ' after that point are not written on that start.
        writeDebug("modMain: Executing checkRegisty -> Checking for required registry entries", True)

        ' Entries whose default is empty are written again on every start until a non-empty value
        ' is stored, because an empty value reads back the same as a missing one.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Debug Callsign", sErr) = vbNullString Then
            ' The debug text is logged before the write, so it appears even when the write does
            ' not take effect. Its "NO" means the value read back empty, not that a flag is off.
            writeDebug("modMain: checkRegistry: Debug Callsign Set: NO -> Adding Empty", True)
            ' Reads here pass the key path without a trailing backslash and writes pass it with
            ' one. This pairing holds for most blocks, and the later regional-list blocks use the
            ' backslash form for both.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Debug Callsign", "")
        End If
        ' sErr is not declared in this function. The same outer variable is handed to every read,
        ' and nothing here inspects it after any read.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Debug Email", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Debug Email Set: NO -> Adding Empty", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Debug Email", "")
        End If
        ' If First Run is ever cleared to an empty string, it reads as missing and is set back to
        ' "Yes" on the next call.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "First Run", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: First Run Set: NO -> Adding 'Yes'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "First Run", "Yes")
        End If
        'add every detail from the settings picture to the registry so it can be independantly enabled.

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator Address1", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Operator Address1 : NO -> Adding ''", True)
            ' The five operator address entries each get their own empty default, so they can be
            ' filled in one at a time. The log line for each shows '' as the value added.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator Address1", "")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator City", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Operator City : NO -> Adding ''", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator City", "")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator State", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Operator State : NO -> Adding ''", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator State", "")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator ZipCode", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Operator ZipCode : NO -> Adding ''", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator ZipCode", "")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator Country", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Operator Country : NO -> Adding ''", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator Country", "")
        End If

        ' Flags in this key are spelled differently per entry: most use "YES"/"NO", First Run uses
        ' "Yes", the ADIF audit trail flag uses "N", and 10-10 Ignore Used uses "False". Code
        ' reading a flag has to match the spelling stored for that key. The = comparisons in this
        ' module ignore case only because of its Option Compare Text.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Debug", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Debug Set: NO -> Adding NO", True)
            ' The first start stores "NO" for Debug. Once a non-empty value such as "YES" is
            ' saved, later calls leave it untouched.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Debug", "NO")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Database", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Database Set: NO -> Adding Empty", True)
            ' Database gets no default path, so the value stays empty after every call until a
            ' path is saved.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Database", "")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "LogProgram", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: LogProgram Set: NO -> Adding 'Ham Radio Deluxe'", True)
            ' This default is a full display name rather than a short code, so code comparing
            ' against it has to use that same text. Under Option Compare Text the comparison
            ' ignores letter case but not spaces.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "Ham Radio Deluxe")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Export CSV Headers", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Export CSV headers Set: NO -> Adding 'NO'", True)
            ' The three CSV entries start as "NO", "Comma" and "YES". The delimiter is stored as a
            ' word naming the character, not the character itself, so whatever reads it has to map
            ' the word to a character.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Export CSV Headers", "NO")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "CSV Export Delimiter", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: CSV Export Delimiter Set: NO -> Adding 'Comma'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "CSV Export Delimiter", "Comma")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "CSV Export Quotes", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: CSV Export Quotes Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "CSV Export Quotes", "YES")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Operator List", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Operator List: NO -> Adding default ''", True)
            ' Operator List starts empty. This function gives it no format and never adds entries
            ' to it.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator List", "")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Web Browser", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: Web Browser: NO -> Adding default 'award tracker'", True)
            ' The default is lower-case text. A test against it in a module with Option Compare
            ' Text matches it in any letter case.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Web Browser", "award tracker")
        End If
        'add award bands to registry
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "WAS Summary Bands", sErr) = vbNullString Then
            ' Splitting on "|" gives nine band entries, from 6 through 160.
            writeDebug("modMain: checkRegistry: WAS Summary Bands Set: NO -> Adding '6|10|12|15|17|20|40|80|160'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "WAS Summary Bands", "6|10|12|15|17|20|40|80|160")
        End If
        'add options for Show Icon_ARRL and Show Icon_TenTen
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon ARRL", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon ARRL' Set: NO -> Adding 'YES'", True)
            ' Each icon toggle is its own value, so one icon can be turned off by storing "NO"
            ' without touching the others. Storing an empty string instead counts as missing and
            ' turns the icon back to "YES" at the next start.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon ARRL", "YES")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon TenTen", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon TenTen' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon TenTen", "YES")
        End If
        'add CQ award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon CQ", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon CQ' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon CQ", "YES")
        End If
        'add USACA award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon USA-CA", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon USA-CA' Set: NO -> Adding 'YES'", True)
            ' The value name uses a hyphen, which the comment above it does not. Code reading this
            ' entry must use the hyphenated name.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon USA-CA", "YES")
        End If
        'add 070 award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon 070", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon 070' Set: NO -> Adding 'YES'", True)
            ' The name ends in the text "070", leading zero included. It is matched as part of a
            ' name, not as a number.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon 070", "YES")
        End If
        'add HRN award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon HRN", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon HRN' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon HRN", "YES")
        End If
        'add OMISS award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon OMISS", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon OMISS' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon OMISS", "YES")
        End If
        'add EPC award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon EPC", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon EPC' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon EPC", "YES")
        End If
        'add RAC award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon RAC", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon RAC' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon RAC", "YES")
        End If
        'add IOTA award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon IOTA", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon IOTA' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon IOTA", "YES")
        End If
        'add AAC award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon AAC", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon AAC' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon AAC", "YES")
        End If
        'add SOTA award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon SOTA", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon SOTA' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon SOTA", "YES")
        End If
        'add 'General' award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon General", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon General' Set: NO -> Adding 'YES'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon General", "YES")
        End If
        'add 'Search' icon
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon Search", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon Search' Set: NO -> Adding 'YES'", True)
            ' Search is not an award, but it uses the same value-name prefix and "YES"/"NO"
            ' spelling as the award icons.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon Search", "YES")
        End If
        'add 'Show Icon YB6DX'
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon YB6DX", sErr) = vbNullString Then
            ' Unlike the other Show Icon entries, which start as "YES", this one starts as "NO".
            writeDebug("modMain: checkRegistry: 'Show Icon YB6DX' Set: NO -> Adding 'NO'", True)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon YB6DX", "NO")
        End If
        'add 'Show Icon Print'
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Icon Print", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Icon Print' Set: NO -> Adding 'YES'", True)
            ' Print is the last icon toggle here. A new icon entry needs its own block like these
            ' to get a default.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon Print", "YES")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Check Updates", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Check Updates' Set: NO -> Adding 'YES'", True)
            ' Only the default is stored here, and this function performs no update check itself.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Check Updates", "YES")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Assume TX Power", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Assume TX Power' Set: NO -> Adding 'YES'", True)
            ' This switch and the amount below are separate values, so setting the switch to "NO"
            ' leaves the stored amount in place for when it is turned back on.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Assume TX Power", "YES")
        End If
        'add field to determine TX Power default value
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Assume TX Power Amt", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Assume TX Power Amt' Set: NO -> Adding '100'", True)
            ' Stored as text like every value in this function, so the reader has to convert "100"
            ' to a number itself.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Assume TX Power Amt", "100")
        End If
        'show or hide the summary grid
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Show Summaries", sErr) = vbNullString Then
            writeDebug("modMain: checkRegistry: 'Show Summaries' Set: NO -> Adding 'NO'", True)
            ' Show Summaries starts "NO", one of the few toggles in this function whose first
            ' value is off.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Summaries", "NO")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Country File", sErr) = vbNullString Then
            ' From here on most url blocks write without a debug line, so their first-start
            ' defaults do not appear in the debug output the way the entries above do.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Country File", "http://country-files.com/n3fjp/ADIFCnt.txt")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url County File", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url County File", "http://www.telreno.com/awdtrk/counties.txt")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Award Urls File", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Award Urls File", "http://www.telreno.com/awdtrk/awardurls.txt")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Digital Modes File", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Digital Modes File", "http://www.telreno.com/awdtrk/awdtrk-digital-modes.txt")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Update File", sErr) = vbNullString Then
            ' The https installer address is written at once when nothing is stored. The ElseIf
            ' branch is what moves an existing older address to it. That test uses Or, which
            ' evaluates both of its reads, so it costs two more registry reads on every start.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Update File", "https://www.telreno.com/awdtrk/download/AwardTracker.msi")
            'used for update to 3.170
        ElseIf ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Update File", sErr) = "http://www.telreno.com/awdtrk/download/AwardTracker2.msi" Or ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Update File", sErr) = "http://www.telreno.com/awdtrk/download/AwardTracker.msi" Then
            ' Reached only when a value is present and equals one of the older plain-http installer
            ' addresses. Any other stored address is left as it is. The value is read again for this
            ' test rather than reused from the emptiness check.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Update File", "https://www.telreno.com/awdtrk/download/AwardTracker.msi")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Internet Check", sErr) = vbNullString Then
            ' The internet-check address is only stored here, and this function makes no network
            ' request.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Internet Check", "http://www.evvivik.com")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Version File", sErr) = vbNullString Then
            ' The version-file, debug-log-upload and manual addresses have no rewrite rule like
            ' the installer or country-file entries, so an older stored address stays as it is.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Version File", "https://www.tracker-updates.example/awdtrk/atversion")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Debug Log Upload", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Debug Log Upload", "https://www.telreno.example/awdtrk/debuglog.php")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Online Manual", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Online Manual", "http://www2.telreno.example/_custom/manual/awdtrk/index.html")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Use Band as Freq", sErr) = vbNullString Then
            ' Use Band as Freq starts "YES". Nothing here links it to the Format Frequency entry
            ' below, and the two are stored independently.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Use Band as Freq", "YES")
        End If
        ' A non-empty "0" lets this check pass on later starts, so whatever is stored here
        ' afterwards is kept.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Support Files Version", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Support Files Version", "0")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Format Frequency", sErr) = vbNullString Then
            ' The inline list gives the accepted values. "source" is the one used when nothing is
            ' stored.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Format Frequency", "source")  'no|round-khz|round-band-fixed|source
        End If
        'allow 'AAC List Url' to be configured in the ini file - 3.86
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "AAC List Url", sErr) = vbNullString Then
            ' Replaced only when empty, so an address a user has set survives later calls.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "AAC List Url", "http://www.telreno.com/awdtrk/aac-list.txt")
        End If
        ' Band lists are band numbers separated by "|". Splitting "10|15|20|40|80" on "|" gives
        ' five bands, matching the 5 in WAS5Band. WAS6Band adds 160, and WAS7Band also adds 17.
        ' The count in each name matches the length of its default list.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "OMISS WAS5Band", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "OMISS WAS5Band", "10|15|20|40|80")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "OMISS WAS6Band", sErr) = vbNullString Then
            ' The defaults list bands in ascending numeric order, but nothing here sorts or checks
            ' a stored list. An edited list is kept exactly as typed, spaces included.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "OMISS WAS6Band", "10|15|20|40|80|160")
        End If
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "OMISS WAS7Band", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "OMISS WAS7Band", "10|15|17|20|40|80|160")
        End If


        'check for ACLog path at install level
        aclogPath = ReadRegValue(Microsoft.Win32.RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\ACLog.exe", "", sErr)
        ' The App Paths default value holds the full path of the executable.
        ' DirectoryInfo(...).Parent turns that into its folder, for example "C:\Logs\ACLog.exe"
        ' becomes "C:\Logs". A trailing "\" is then added only when missing, giving "C:\Logs\", so
        ' file names can be appended directly. Unlike every other entry here, ACLog Path is
        ' written on every call without looking at what is stored. Any value set elsewhere is
        ' replaced at the next start by the detected folder or the fallback.
        If aclogPath <> vbNullString Then
            ' DirectoryInfo only parses the text and does not require the file to exist. If the
            ' read value were a bare root such as "C:\", Parent would be Nothing and FullName
            ' would throw. With no Try here, the entries after this point would then go unchecked
            ' on that start.
            Dim di As New IO.DirectoryInfo(aclogPath)
            ' aclogPath is not declared in this function, so the folder computed here stays in
            ' that outer variable after the call, alongside the copy written to the registry.
            aclogPath = di.Parent.FullName
        Else
            ' Used when no App Paths entry is found. It is stored without checking that the folder
            ' exists.
            aclogPath = "C:\Program Files(x86)\ACLog3.2"
        End If
        'modify ending slash
        If aclogPath.EndsWith("\") = False Then aclogPath = aclogPath + "\"
        'add ACLog path to registry
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog Path", aclogPath)

        ' Each log source keeps its own "last" entry starting at "0". The ACLog entries are split
        ' into three separate names, so a value kept for one does not carry over to another.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastACLog", sErr) = vbNullString Then
            ' Every "last" value starts at "0" as text. Once this function has run and the writes
            ' took effect, each one reads back non-empty.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastACLog", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastACLog3.1", sErr) = vbNullString Then
            ' The dot is part of the value name, not a path separator, so this value sits in the
            ' same key as its neighbours.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastACLog3.1", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastACLog4", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastACLog4", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastHamRadioDeluxe", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastHamRadioDeluxe", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastLogger32", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastLogger32", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastMicroLog", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastMicroLog", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastDXBase", sErr) = vbNullString Then
            ' Each remaining "last" block follows the same rule for its own log source. A new
            ' source needs a new value name here to get its starting "0".
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastDXBase", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastDXLab", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastDXLab", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastPSKExpress", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastPSKExpress", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastADIF", sErr) = vbNullString Then
            ' The plain ADIF source keeps its own "last" value, separate from the per-program
            ' ones.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastADIF", "0")
        End If

        ' lastDXLab is also checked a few entries above. Once that block has stored "0", this
        ' check finds a value and writes nothing.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastDXLab", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastDXLab", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastCommCat", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastCommCat", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastXMLog", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastXMLog", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastQSOManager", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastQSOManager", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastSwisslog", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastSwisslog", "0")
        End If

        ' The default stored here is the older address. The matching check further down replaces
        ' it within the same call, so a fresh install also ends with the newer address. Those
        ' checks must stay after these two defaults.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "HRD Country Files URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "HRD Country Files URL", "http://hrdsoftwarellc.com/hrdxmlcountries/LogbookCountryDataEx.xml")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "HRD UCDB URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "HRD UCDB URL", "http://www.hrdsoftwarellc.com/hrdxmlcountries/UniqueCallSignDatabase.xml")
        End If

        'For people that have alread used the program, we need to update the HRD url - 3.78
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "HRD Country Files URL", sErr) = "http://hrdsoftwarellc.com/hrdxmlcountries/LogbookCountryDataEx.xml" Then
            ' Reached only when the stored value equals the older address. Under Option Compare
            ' Text that = match ignores case. Any other address a user has entered is kept.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "HRD Country Files URL", "https://www.ham-radio-deluxe.com/hrdxmlcountries/LogbookCountryDataEx.xml")
        End If

        ' Same rule as the country-file address: only an exact, case-insensitive match of the
        ' older value is replaced, including the default written just above in this call.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "HRD UCDB URL", sErr) = "http://www.hrdsoftwarellc.com/hrdxmlcountries/UniqueCallSignDatabase.xml" Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "HRD UCDB URL", "https://www.ham-radio-deluxe.com/hrdxmlcountries/UniqueCallSignDatabase.xml")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog arrlpre2.txt URL", sErr) = vbNullString Then
            ' These two file addresses come in two sets, one per value-name prefix. Each of the
            ' four is stored once and then kept, because no rewrite rule covers them.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog arrlpre2.txt URL", "http://www.country-files.com/cty/arrlpre2.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog ADIFCnt.txt URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog ADIFCnt.txt URL", "http://www.country-files.com/cty/ADIFCnt.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog3.1 arrlpre2.txt URL", sErr) = vbNullString Then
            ' This set points at a different address path from the set above. A value stored here
            ' does not affect the unsuffixed set.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog3.1 arrlpre2.txt URL", "http://www.country-files.com/n3fjp/arrlpre2.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog3.1 ADIFCnt.txt URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog3.1 ADIFCnt.txt URL", "http://country-files.com/n3fjp/ADIFCnt.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog Sync", sErr) = vbNullString Then
            ' The sync entry starts as the word "Load", a mode name rather than a YES/NO flag, so
            ' readers compare it against words, not flag spellings.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog Sync", "Load")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog FCC Url", sErr) = vbNullString Then
            ' The licence-data default points at a .zip archive. This function only stores the
            ' address and downloads nothing.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog FCC Url", "http://wireless.fcc.gov/uls/data/complete/l_amat.zip")
        End If

        ' When empty, the default is written. Otherwise any stored value beginning with the
        ' numeric-address prefix is swapped for the host-name address, and all other values are
        ' kept. StartsWith is a .NET method, so Option Compare Text does not apply to it and the
        ' prefix match is case-sensitive, unlike the = checks in this module. It only runs after
        ' the value tested non-empty, so it is never called on Nothing.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog RAC Url", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog RAC Url", "http://apc-cap.ic.gc.ca/datafiles/amateur.zip")
        ElseIf ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog RAC Url", sErr).StartsWith("http://205.236") Then
            '3.37 - test for IP address and change it out - Industry Canada website is down
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog RAC Url", "http://apc-cap.ic.gc.ca/datafiles/amateur.zip")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog File", sErr) = vbNullString Then
            ' The file entry starts empty, so it reads back empty after every call until a file is
            ' chosen.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog File", "")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog Comment as Address", sErr) = vbNullString Then
            ' Starts "YES", using the common flag spelling.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog Comment as Address", "YES")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ACLog QTH Field", sErr) = vbNullString Then
            ' ACLog QTH Field and SOTA Field start with the same column name but are separate
            ' values. Changing one does not change the other.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_0")
        End If

        ' The folder of CQLog's Visual FoxPro tables.
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "CQLog Path", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "CQLog Path", "C:\Amateur Radio\CQLog\data")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Logger32 Path", sErr) = vbNullString Then
            ' Folder defaults here are fixed paths. Nothing checks that they exist, and once a
            ' user stores another path it is kept.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Path", "C:\Logger32")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Logger32 Lat Field", sErr) = vbNullString Then
            ' The latitude and longitude entries are separate values holding field names, so each
            ' can name a different field.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Lat Field", "APP_LOGGER32_LAT")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Logger32 Lon Field", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Lon Field", "APP_LOGGER32_LNG")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "Logger32 Enable ADIF audit trail", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Enable ADIF audit trail", "N")
        End If

        'default logging QSL type for QSLs submitted to ARRL - 3.70
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "ARRL Default Qsl Type", sErr) = vbNullString Then
            ' The QSL type default is an upper-case type name rather than a flag.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ARRL Default Qsl Type", "LOTW")
        End If

        '10-10 certificate data
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Date", sErr) = vbNullString Then
            ' vbNullString is passed for these 10-10 entries while neighbouring ones pass "".
            ' Either way the check above treats an empty result as missing, so these values are
            ' rewritten on each start until set.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Date", vbNullString)
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Date", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 VP Date", vbNullString)
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Field", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 VP Field", vbNullString)
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Number", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 VP Number", "")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Number", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Number", "")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Show Import", sErr) = vbNullString Then
            ' Show Import starts "NO" in the common spelling, unlike the "False" used for Ignore
            ' Used below.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Show Import", "NO")
        End If
        '3.55 - need a table to list all the calls that have already been used for this award
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Ignore Used", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Ignore Used", "False")
        End If


        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Volunteers Url", sErr) = vbNullString Then
            ' The volunteer list address is stored once and kept, and no rule replaces an older
            ' value.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Volunteers Url", "http://www.telreno.com/awdtrk/1010volunteers.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "QTH City Only", sErr) = vbNullString Then
            ' Starts "YES", using the common flag spelling.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "QTH City Only", "YES")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "070 PSK Golf URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "070 PSK Golf URL", "http://www.telreno.com/awdtrk/070pskgolf.txt")
        End If

        '/////////////////////////////////////////////////////////////////
        'start adding 'Contacts Menu'
        'Search Fields set to 0(default - not set) 1(Saved) 2(Primary) 3(Secondary)
        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Address", sErr) = vbNullString Then
            ' Each search field is its own value in a Search Fields subkey, read and written with
            ' the same path string. Each code is stored as text, "0" to "5" among the defaults,
            ' and written only when its own read is empty. A choice saved for one field therefore
            ' survives changes to the others.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Address", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Age", sErr) = vbNullString Then
            ' Value names here contain spaces, such as "A Index" and "Band Rcvd". The registry
            ' compares names without regard to case, but the spaces must match exactly.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Age", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "A Index", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "A Index", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Ant Azimuth", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Ant Azimuth", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Ant Elevation", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Ant Elevation", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Ant Path", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Ant Path", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "ARRL Section", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "ARRL Section", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Band", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Band", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Band Rcvd", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Band Rcvd", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Call", sErr) = vbNullString Then
            ' Call is the only search field that starts as Primary (2). Name starts as Secondary
            ' (3), QSO Date as Saved (1), and the rest at 0 apart from Country and Mode.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Call", "2")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Check", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Check", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Class", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Class", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Comment", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Comment", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Continent", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Continent", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Contest Id", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Contest Id", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Country", sErr) = vbNullString Then
            ' Country starts at "4" and Mode below at "5", outside the 0-3 codes listed for this
            ' subkey. Code reading these keys must accept values above 3.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Country", "4")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "County", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "County", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "CQ Zone", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "CQ Zone", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Distance", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Distance", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "DXCC", sErr) = vbNullString Then
            ' DXCC starts at "0" while Country starts at "4", so these two related fields begin
            ' with different codes.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "DXCC", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "eQSL Rcvd", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "eQSL Rcvd", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "eQSL Sent", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "eQSL Sent", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Frequency", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Frequency", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Frequency Rcvd", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Frequency Rcvd", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Gridsquare", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Gridsquare", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "IOTA", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "IOTA", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "ITU Zone", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "ITU Zone", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "K Index", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "K Index", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Lat", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Lat", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Lon", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Lon", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "LOTW QSL Rcvd", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "LOTW QSL Rcvd", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "LOTW QSL Sent", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "LOTW QSL Sent", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Max Bursts", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Max Bursts", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Mode", sErr) = vbNullString Then
            ' Mode's "5" is the highest code among the defaults in this subkey.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Mode", "5")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "MS Shower", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "MS Shower", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Name", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Name", "3")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Prefix", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Prefix", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Precedence", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Precedence", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Prop Mode", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Prop Mode", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "QSL Rcvd", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "QSL Rcvd", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "QSL Sent", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "QSL Sent", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "QSO Date", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "QSO Date", "1")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "QTH", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "QTH", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "RST Rcvd", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "RST Rcvd", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "RST Sent", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "RST Sent", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Sat Mode", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Sat Mode", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Sat Name", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Sat Name", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Solar Flux", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Solar Flux", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Special Interest Group", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Special Interest Group", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "State", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "State", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Ten-Ten", sErr) = vbNullString Then
            ' Ten-Ten is the last search field given a default. A field added to the search menu
            ' needs its own block here, or it reads back empty.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", "Ten-Ten", "0")
        End If
        '/////////////////////////////////////////////////////////////////////////////////
        'end adding contacts menu

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA URL", sErr) = vbNullString Then
            ' From here on both the read and the write pass the key path with a trailing
            ' backslash.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA URL", "http://www.rsgbiota.org/api/public/listings/shortlist.csv")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA British Isles URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA British Isles URL", "http://www.telreno.com/awdtrk/iotabritishisles.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Arctic Isles URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Arctic Isles URL", "http://www.telreno.com/awdtrk/iotaarcticisles.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA West Indies URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA West Indies URL", "http://www.telreno.com/awdtrk/iotawestindies.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Africa URL", sErr) = vbNullString Then
            ' The regional list addresses use one block per region. Each is checked and kept on
            ' its own, so editing one leaves the rest unchanged.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Africa URL", "http://www.telreno.com/awdtrk/iota-af.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Antarctica URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Antarctica URL", "http://www.telreno.com/awdtrk/iota-an.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Asia URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Asia URL", "http://www.telreno.com/awdtrk/iota-as.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Europe URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Europe URL", "http://www.telreno.com/awdtrk/iota-eu.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA North America URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA North America URL", "http://www.telreno.com/awdtrk/iota-na.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Oceania URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Oceania URL", "http://www.telreno.com/awdtrk/iota-oc.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA South America URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA South America URL", "http://www.telreno.com/awdtrk/iota-sa.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "EPC ESPANA URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "EPC ESPANA URL", "http://www.telreno.com/awdtrk/epcespana.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "YB6DX Field", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "YB6DX Field", "COL_USER_DEFINED_0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA URL", sErr) = vbNullString Then
            ' The summit list default is a .csv address, and only the address is stored here.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA URL", "http://www.sotadata.org.uk/summitslist.csv")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", sErr) = vbNullString Then
            ' This Field entry starts as the text "0" rather than a column name, unlike the Field
            ' entries that default to COL_USER_DEFINED_0.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "0")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "NetLogger ClubMemberId Field", sErr) = vbNullString Then
            ' Starts as a fixed upper-case name rather than a flag or number.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "NetLogger ClubMemberId Field", "OMISS")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Fields URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Fields URL", "http://www.telreno.com/awdtrk/adif-fields.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Data Types URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Data Types URL", "http://www.telreno.com/awdtrk/adif-data-types.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum ANT_PATH URL", sErr) = vbNullString Then
            ' Each ADIF Enum entry stores the address of one list, named after the ADIF field it
            ' covers, such as ANT_PATH or BAND. Each is checked and kept separately.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum ANT_PATH URL", "http://www.telreno.com/awdtrk/adif-enum-ant_path.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum ARRL_SECT URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum ARRL_SECT URL", "http://www.telreno.com/awdtrk/adif-enum-arrl_sect.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum BAND URL", sErr) = vbNullString Then
            ' This list address is separate from the band lists stored in the summary and
            ' band-count entries above, and nothing here links them.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum BAND URL", "http://www.telreno.com/awdtrk/adif-enum-band.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum CONT URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum CONT URL", "http://www.telreno.com/awdtrk/adif-enum-cont.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum CONTEST_ID URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum CONTEST_ID URL", "http://www.telreno.com/awdtrk/adif-enum-contest_id.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum PROP_MODE URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum PROP_MODE URL", "http://www.telreno.com/awdtrk/adif-enum-prop_mode.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSL_RCVD URL", sErr) = vbNullString Then
            ' The received and sent QSL lists have separate entries, even though they cover paired
            ' fields.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSL_RCVD URL", "http://www.telreno.com/awdtrk/adif-enum-qsl_rcvd.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSL_SENT URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSL_SENT URL", "http://www.telreno.com/awdtrk/adif-enum-qsl_sent.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSL_VIA URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSL_VIA URL", "http://www.telreno.com/awdtrk/adif-enum-qsl_via.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSO_COMPLETE URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSO_COMPLETE URL", "http://www.telreno.com/awdtrk/adif-enum-qso_complete.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSO_UPLOAD_STATUS URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum QSO_UPLOAD_STATUS URL", "http://www.telreno.com/awdtrk/adif-enum-qso_upload_status.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum REGION URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum REGION URL", "http://www.telreno.com/awdtrk/adif-enum-region.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum MODES URL", sErr) = vbNullString Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum MODES URL", "http://www.telreno.com/awdtrk/adif-enum-modes.txt")
        End If

        If ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum SUBMODE URL", sErr) = vbNullString Then
            ' SUBMODE is the final list entry. A new list needs its own block in this same form to
            ' receive a default.
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ADIF Enum SUBMODE URL", "http://www.telreno.com/awdtrk/adif-enum-submode.txt")
        End If

        ' Reached on every path. The result does not depend on whether any read or write above
        ' succeeded.
        Return True
    End Function

#End Region


End Module
