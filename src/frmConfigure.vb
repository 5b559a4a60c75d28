' Shows and stores the program's settings under HKCU SOFTWARE\TELRENO\Award Tracker. On load,
' showSettings takes a name-to-value function and sets every text box, radio pair, checkbox group
' and picker from it. The Reset button passes the same routine a function of built-in defaults in
' place of the registry reader. Save reads the same controls back and writes each one under the
' same value names, so the name lists in showSettings and btnSave_Click must stay in step. Option
' Compare Text makes string = and Like comparisons in this code case-insensitive, and the loader
' relies on that when it compares stored values such as "Yes" with "YES". Save ends by reloading
' the settings, checking that a log data file is set, optionally syncing the chosen logging
' program through frmLoadDatabase, and showing the splash form.
Option Compare Text
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.SQLite
Imports System.Runtime.InteropServices

Partial Public Class frmConfigure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the lists Save reads and shows the stored settings, so that Save with no change
    ''' writes back what is stored.
    ''' </summary>
    Private Sub frmConfigure_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        writeDebug("frmConfigure : frmConfigure_Load -> Started", True)
        ' Save matches these item texts, lower-cased, to choose the stored LogProgram value, and
        ' showSettings selects an item by the start of the stored name. An item renamed here must
        ' therefore be renamed in both places.
        cmbLogProgram.Items.AddRange(New Object() {"ACLog", "log4om", "logger32", "Micro Log", "netlogger", "Ham Radio Deluxe", "PSK Express", "ADIF File", "ADIF - LOTW", "DXBase", "DXLab", "CommCat 4.x", "CQLog", "QSO Manager", "Swisslog", "XMLog"})
        ' The column pickers share the SOTA picker's items: index n is COL_USER_DEFINED_n.
        Dim fields() As Object = cmbSOTAField.Items.Cast(Of Object)().ToArray()
        ' cmbSOTAField is not in the list because its items are the source. The others must get
        ' the items in the same order so that fieldIndex's n selects User Defined n in every
        ' picker.
        For Each picker As ComboBox In {cmbVPField, cmb070Field, cmbOMISSField, cmbDxlab1010, cmbYB6DXField}
            picker.Items.AddRange(fields)
        Next
        ' Comment goes first so it is item 0, and the User Defined items follow at n + 1.
        ' showSettings applies that offset when it selects the stored QTH field.
        cmbACLogQTHField.Items.Add("Comment")
        cmbACLogQTHField.Items.AddRange(fields)
        ' Load shows what is stored by passing the registry reader as the value source. The Reset
        ' button sends its defaults through the same routine.
        showSettings(AddressOf savedValue)
    End Sub

    ''' <summary>A stored setting; "Search Fields\Call" is the value Call under the Search Fields subkey.</summary>
    Private Function savedValue(name As String) As String
        ' The part before the last backslash names a subkey and the rest names the value. "Search
        ' Fields\Call" gives i = 13, the subkey ...\Award Tracker\Search Fields and the value
        ' Call. A name with no backslash gives i = -1, so the base key is used and Substring(0)
        ' keeps the whole name.
        Dim i As Integer = name.LastIndexOf("\")
        ' The subkey built here is the same one Save writes the search fields under, so each
        ' stored place is read back from where it was written.
        Return ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker" & If(i > 0, "\" & name.Substring(0, i), ""), name.Substring(i + 1), sErr)
    End Function

    ''' <summary>COL_USER_DEFINED_n gives n, anything else -1.</summary>
    Private Function fieldIndex(column As String) As Integer
        ' Like's # matches exactly one digit, so only COL_USER_DEFINED_0 to _9 pass, in any letter
        ' case under Option Compare Text. "COL_USER_DEFINED_7" gives 7 from its last character.
        If column Like "COL_USER_DEFINED_#" Then Return CInt(VB.Right(column, 1))
        ' "COL_COMMENT", "0" or an empty value end here. Used as a SelectedIndex, -1 leaves a
        ' picker with no selection, so callers that need a selection clamp it with Math.Max.
        Return -1
    End Function

    ''' <summary>Sets every control from the settings value(name) gives, with the names Save writes.</summary>
    Private Sub showSettings(value As Func(Of String, String))
        ' Each pair ties a text box to the value name Save writes for it. A box added to the form
        ' needs an entry here and a matching write in Save, or it is not filled on load or on
        ' Reset.
        For Each box As (control As TextBox, name As String) In {
                (txtDebugCall, "Debug Callsign"), (txtDebugEmail, "Debug Email"), (txtOpAddress1, "Operator Address1"),
                (txtOpCity, "Operator City"), (txtOpState, "Operator State"), (txtOpZip, "Operator ZipCode"),
                (txtOpCountry, "Operator Country"), (textAssumePowerAmt, "Assume TX Power Amt"),
                (textUrlInternetCheck, "url Internet Check"), (textAwardUrls, "url Award Urls File"),
                (textCountryFile, "url Country File"), (textCountyFile, "url County File"),
                (txtTenTenNumber, "10-10 Number"), (txtTenTenVPNumber, "10-10 VP Number"), (txtTenTenDate, "10-10 Date"),
                (txtTenTenVPDate, "10-10 VP Date"), (txt1010VolunteersUrl, "10-10 Volunteers Url"),
                (text070PSKGolf, "070 PSK Golf URL"), (textACLogPath, "ACLog Path"),
                (textACLogAdifCntURL, "ACLog ADIFCnt.txt URL"), (textACLogPfxURL, "ACLog arrlpre2.txt URL"),
                (textACLog31AdifCntURL, "ACLog3.1 ADIFCnt.txt URL"), (textACLog31PfxURL, "ACLog3.1 arrlpre2.txt URL"),
                (textFCCUrl, "ACLog FCC Url"), (textRACUrl, "ACLog RAC Url"), (txtLogger32Path, "Logger32 Path"),
                (txtLogger32Lat, "Logger32 Lat Field"), (txtLogger32Lon, "Logger32 Lon Field"), (txtIOTAUrl, "IOTA URL"),
                (txtIOTABritishIslesUrl, "IOTA British Isles URL"), (txtIOTAArcticIslesUrl, "IOTA Arctic Isles URL"),
                (txtIOTAWestIndiesUrl, "IOTA West Indies URL"), (txtIOTAAfricaUrl, "IOTA Africa URL"),
                (txtIOTAAntarcticaUrl, "IOTA Antarctica URL"), (txtIOTAAsiaUrl, "IOTA Asia URL"),
                (txtIOTAEuropeUrl, "IOTA Europe URL"), (txtIOTANorthAmericaUrl, "IOTA North America URL"),
                (txtIOTAOceaniaUrl, "IOTA Oceania URL"), (txtIOTASouthAmericaUrl, "IOTA South America URL"),
                (txtSOTAUrl, "SOTA URL"), (textAACListUrl, "AAC List Url"), (textHRDUCDBURL, "HRD UCDB URL"),
                (textHRDCountryURL, "HRD Country Files URL")}
            ' The value function decides the source: savedValue on load, or the defaults lookup
            ' with registry fallback on Reset.
            box.control.Text = value(box.name)
        Next
        ' The operator list is stored with "|" between its lines.
        textDefaultOperator.Text = (value("Operator List") & "").Replace("|", vbCrLf)
        ' The first of each pair is checked when the setting holds the value given; LoadSettings
        ' reads any CSV Export Quotes but "NO" as quotes on.
        For Each pair As (first As RadioButton, other As RadioButton, name As String, firstValue As String) In {
                (optDebugYes, optDebugNo, "Debug", "YES"), (optAssumePowerYes, optAssumePowerNo, "Assume TX Power", "YES"),
                (optBandtoFreqYes, optBandtoFreqNo, "Use Band as Freq", "YES"),
                (optWebBrowserAwardTracker, optWebBrowserDefault, "Web Browser", "award tracker"),
                (optShowPrintIconYes, optShowPrintIconNo, "Show Icon Print", "YES"),
                (optShowSummariesYes, optShowSummariesNo, "Show Summaries", "YES"),
                (radioExportCSVHeadYes, radioExportCSVHeadNo, "Export CSV Headers", "YES"),
                (optCSVQuoteNo, optCSVQuoteYes, "CSV Export Quotes", "NO"), (optUpdateYes, optUpdateNo, "Check Updates", "YES"),
                (radioTenTenImportYes, radioTenTenImportNo, "10-10 Show Import", "YES"),
                (radiodataSyncLoad, radiodataSyncManual, "ACLog Sync", "Load"),
                (radioACLogCommentAddressYes, radioACLogCommentAddressNo, "ACLog Comment as Address", "YES"),
                (radioHRNqthCityYes, radioHRNqthCityNo, "QTH City Only", "YES")}
            ' A setting that is missing or holds anything else leaves the second button of the
            ' pair checked. The = is case-insensitive under Option Compare Text, so the "Yes" Save
            ' writes for ACLog Comment as Address still checks the Yes button.
            pair.first.Checked = value(pair.name) = pair.firstValue
            ' Setting the other button too keeps exactly one button of the pair checked whatever
            ' state the form was in, as on a second pass from Reset.
            pair.other.Checked = Not pair.first.Checked
        Next
        ' khz and mhz are matched in any case. Anything else, including an empty setting or the
        ' default "source", selects the source format, the same value Save's Else branch writes.
        radioFmtFreqKhz.Checked = value("Format Frequency") = "khz"
        radioFmtFreqMhz.Checked = value("Format Frequency") = "mhz"
        radioFmtFreqSource.Checked = Not (radioFmtFreqKhz.Checked Or radioFmtFreqMhz.Checked)
        ' Tab and Pipe are matched by name, and every other value falls back to Comma, as in
        ' Save's three-way write.
        optCSVTab.Checked = value("CSV Export Delimiter") = "Tab"
        optCSVPipe.Checked = value("CSV Export Delimiter") = "Pipe"
        optCSVComma.Checked = Not (optCSVTab.Checked Or optCSVPipe.Checked)
        ' Card and LOTW+Card are matched. Any other value, including the LOTW default, checks the
        ' LOTW button.
        optArrlQslCard.Checked = value("ARRL Default Qsl Type") = "Card"
        optArrlQslLotwCard.Checked = value("ARRL Default Qsl Type") = "LOTW+Card"
        optArrlQslLOTW.Checked = Not (optArrlQslCard.Checked Or optArrlQslLotwCard.Checked)
        For Each icon As (box As CheckBox, name As String) In {
                (checkIconARRL, "ARRL"), (checkIconTenTen, "TenTen"), (CheckIconCQ, "CQ"), (checkIconUSACA, "USA-CA"),
                (checkIcon070, "070"), (checkIconOMISS, "OMISS"), (checkIconEPC, "EPC"), (checkIconRAC, "RAC"),
                (checkIconIOTA, "IOTA"), (checkIconAAC, "AAC"), (checkIconGeneral, "General"), (checkIconYb6Dx, "YB6DX"),
                (checkIconSearch, "Search"), (checkIconSOTA, "SOTA")}
            ' Only YES, in any case, shows an icon. The Reset defaults supply YES for every icon
            ' name except YB6DX.
            icon.box.Checked = value("Show Icon " & icon.name) = "YES"
        Next
        ' A band box is checked when its number (70 for CheckWas70cm) is in the stored list.
        Dim bands As String = "|" & value("WAS Summary Bands") & "|"
        ' All off first: clearing it inside the loop would clear the boxes set before it.
        CheckWasAll.Checked = False
        ' The loop variable is typed, so every control in groupBands must be a CheckBox. The band
        ' number is Val of the name after its first eight characters: checkWas10m gives "10m" and
        ' 10, CheckWas70cm gives 70 and CheckWas125m gives 125. These are the same numbers Save
        ' writes into the list.
        For Each box As CheckBox In groupBands.Controls
            ' The bars around both the list and the number stop one band matching inside another.
            ' Without them, "6|10|160" would contain "60" inside 160; with them, the test looks
            ' for "|60|" and does not find it.
            box.Checked = box IsNot CheckWasAll AndAlso bands.Contains("|" & Val(box.Name.Substring(8)) & "|")
        Next
        ' The OMISS boxes are named by band (checkOMISSWAS5B10 is 10).
        For Each group As GroupBox In {groupOMISSWAS5B, groupOMISSWAS6B}
            ' The same variable is reused. Each group's stored list, such as "10|15|20|40|80", is
            ' wrapped in bars before its boxes are matched.
            bands = "|" & value(If(group Is groupOMISSWAS5B, "OMISS WAS5Band", "OMISS WAS6Band")) & "|"
            ' All off first, so that no group holds more than its bands while they are set.
            For Each box As CheckBox In group.Controls
                ' Unchecking raises checkOMISSWAS_CheckedChanged, which acts only on a box being
                ' checked, so this pass shows no warning.
                box.Checked = False
            Next
            For Each box As CheckBox In group.Controls
                ' Substring(15) drops "checkOMISSWAS5B" or "checkOMISSWAS6B" and leaves the band.
                ' If a stored list holds more bands than the group allows, the change handler
                ' unchecks whichever box would go past the limit and shows its warning while the
                ' form loads.
                box.Checked = bands.Contains("|" & box.Name.Substring(15) & "|")
            Next
        Next
        ' "CommCat" is stored for the item "CommCat 4.x"; FindString matches the start of an item.
        cmbLogProgram.SelectedIndex = cmbLogProgram.FindString(value("LogProgram"))
        ' An unset or unrecognised field leaves these four pickers with no selection. Save then
        ' matches none of its indexes and passes Nothing as the field name.
        cmbVPField.SelectedIndex = fieldIndex(value("10-10 VP Field"))
        cmb070Field.SelectedIndex = fieldIndex(value("070 Field"))
        cmbOMISSField.SelectedIndex = fieldIndex(value("OMISS Field"))
        cmbYB6DXField.SelectedIndex = fieldIndex(value("YB6DX Field"))
        ' Save falls back to User Defined 0 for these three and needs an item selected; the QTH
        ' picker's item 0 is Comment, so COL_USER_DEFINED_n is its item n + 1.
        cmbSOTAField.SelectedIndex = Math.Max(fieldIndex(value("SOTA Field")), 0)
        ' A stored "COL_USER_DEFINED_3" selects item 3. The Reset default "0" for the Dxlab field
        ' gives -1, which is raised to 0, User Defined 0.
        cmbDxlab1010.SelectedIndex = Math.Max(fieldIndex(value("Dxlab 1010 Field")), 0)
        ' COL_COMMENT in any case selects Comment. COL_USER_DEFINED_3 selects item 4, and an unset
        ' value selects item 1, User Defined 0.
        cmbACLogQTHField.SelectedIndex = If(value("ACLog QTH Field") = "COL_COMMENT", 0, Math.Max(fieldIndex(value("ACLog QTH Field")), 0) + 1)
        ' Save writes the audit trail into logger32.ini, so the box is only open when that file is there.
        checkLogger32EnableAudit.Checked = value("Logger32 Enable ADIF audit trail") = "Y"
        ' Enabled is set only here. Save's audit step therefore goes by whether the file existed
        ' at l32IniPath when the settings were last shown, not at a path typed since.
        checkLogger32EnableAudit.Enabled = File.Exists(l32IniPath)
        ' This runs last, with the same value function, so Reset also puts the search list back in
        ' the default places.
        showSearchFields(value)
    End Sub

    ''' <summary>
    ''' Lists the search fields LoadSearchFields names. A checked field stores its list position
    ''' (1 for the first) and goes back to that place; the unchecked ones fill the free places in
    ''' their own order.
    ''' </summary>
    Private Sub showSearchFields(value As Func(Of String, String))
        ' Comparing with vbNullString drops both Nothing and empty names, because VB's string =
        ' treats them alike. The names must be distinct: Except below drops duplicates, the queue
        ' would then hold fewer names than empty places, and Dequeue would throw.
        Dim names As List(Of String) = SearchFieldList.Where(Function(n) n <> vbNullString).ToList()
        ' There is one slot per field, indexed by stored place minus one. Slots left Nothing are
        ' filled afterwards.
        Dim places(names.Count - 1) As String
        For Each name As String In names
            ' Val of a missing or non-numeric value is 0, which marks the field as unchecked and
            ' unplaced. The Double result is converted to Integer on assignment.
            Dim place As Integer = Val(value("Search Fields\" & name))
            ' A place out of range, or already taken by an earlier field, is ignored, and the
            ' field joins the queue. Example with fields Call, Name and Mode stored as 2, 2, 0:
            ' Call takes slot 1, Name loses the clash, and the list becomes Name, Call, Mode.
            If place > 0 AndAlso place <= names.Count AndAlso places(place - 1) Is Nothing Then places(place - 1) = name
        Next
        ' Except leaves the unplaced fields in SearchFieldList order; the Nothing slots in places
        ' do not change that.
        Dim others As Queue(Of String) = New Queue(Of String)(names.Except(places))
        chkListFields.Items.Clear()
        For Each name As String In places
            ' Each empty slot takes the next unplaced field. The number of empty slots equals the
            ' number of unplaced fields, so the queue empties exactly at the end.
            If name Is Nothing Then name = others.Dequeue()
            ' The check comes from the stored value, not from the slot. In the example above, Name
            ' stays checked even though it lost its place.
            chkListFields.Items.Add(name, Val(value("Search Fields\" & name)) > 0)
        Next
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        writeDebug("frmConfigure : btnCancel_Click -> Started", True)
        ' Closing here writes nothing, so changes made on the form, including a Reset, are
        ' dropped.
        Me.Close()
    End Sub

    ''' <summary>Moves the selected search field one place up or down, keeping its check.</summary>
    Private Sub btnSearchUpDown_Click(sender As Object, e As EventArgs) Handles btnSearchUp.Click, btnSearchDown.Click
        ' SelectedIndex is -1 when nothing is selected, and the guard below then does nothing.
        Dim i As Integer = chkListFields.SelectedIndex
        Dim j As Integer = i + If(sender Is btnSearchUp, -1, 1)
        ' The top item cannot move up and the bottom item cannot move down.
        If i < 0 Or j < 0 Or j >= chkListFields.Items.Count Then Exit Sub
        ' RemoveAt drops the item's check state, so the state is read first and put back at the
        ' new index.
        Dim isChecked As Boolean = chkListFields.GetItemChecked(i)
        Dim item As Object = chkListFields.Items(i)
        chkListFields.Items.RemoveAt(i)
        ' After the removal, inserting at j moves the item exactly one step. Moving index 2 down
        ' removes it and then inserts it at 3, and the item that was at 3 ends up at 2.
        chkListFields.Items.Insert(j, item)
        chkListFields.SetItemChecked(j, isChecked)
        ' Keeping the selection on the moved item lets repeated clicks carry it further. The new
        ' order is what Save stores as each checked field's place.
        chkListFields.SelectedIndex = j
    End Sub

    ''' <summary>
    ''' Puts the defaults checkRegistry writes on the form (nothing is saved until Save). The
    ''' operator's own entries and the logging program keep their stored values.
    ''' </summary>
    Private Sub btnResetDefaults_Click(sender As Object, e As EventArgs) Handles btnResetDefaults.Click
        writeDebug("frmConfigure : btnResetDefaults_Click -> Started", True)
        ' Keys are the value names showSettings asks for. The dictionary compares them ordinally,
        ' so a name that differs in any character falls back to the stored value. The Search
        ' Fields entries give QSO Date through Mode the first five places.
        Dim defaults As New Dictionary(Of String, String) From {
            {"Debug", "NO"}, {"Assume TX Power", "YES"}, {"Assume TX Power Amt", "100"}, {"Use Band as Freq", "YES"},
            {"Format Frequency", "source"}, {"url Internet Check", "http://www.evvivik.com"},
            {"url Award Urls File", "http://www.telreno.com/awdtrk/awardurls.txt"},
            {"url Country File", "http://country-files.com/n3fjp/ADIFCnt.txt"},
            {"url County File", "http://www.telreno.com/awdtrk/counties.txt"}, {"Web Browser", "award tracker"},
            {"WAS Summary Bands", "6|10|12|15|17|20|40|80|160"}, {"Show Icon YB6DX", "NO"}, {"Show Summaries", "NO"},
            {"Export CSV Headers", "NO"}, {"CSV Export Delimiter", "Comma"}, {"CSV Export Quotes", "YES"},
            {"Check Updates", "YES"}, {"ARRL Default Qsl Type", "LOTW"}, {"10-10 Show Import", "NO"},
            {"10-10 Volunteers Url", "http://www.telreno.com/awdtrk/1010volunteers.txt"},
            {"070 PSK Golf URL", "http://www.telreno.com/awdtrk/070pskgolf.txt"},
            {"OMISS WAS5Band", "10|15|20|40|80"}, {"OMISS WAS6Band", "10|15|20|40|80|160"},
            {"ACLog ADIFCnt.txt URL", "http://www.country-files.com/cty/ADIFCnt.txt"},
            {"ACLog arrlpre2.txt URL", "http://www.country-files.com/cty/arrlpre2.txt"},
            {"ACLog3.1 ADIFCnt.txt URL", "http://country-files.com/n3fjp/ADIFCnt.txt"},
            {"ACLog3.1 arrlpre2.txt URL", "http://www.country-files.com/n3fjp/arrlpre2.txt"},
            {"ACLog FCC Url", "http://wireless.fcc.gov/uls/data/complete/l_amat.zip"},
            {"ACLog RAC Url", "http://apc-cap.ic.gc.ca/datafiles/amateur.zip"}, {"ACLog Sync", "Load"},
            {"ACLog Comment as Address", "YES"}, {"ACLog QTH Field", "COL_USER_DEFINED_0"}, {"QTH City Only", "YES"},
            {"Logger32 Path", "C:\Logger32"}, {"Logger32 Lat Field", "APP_LOGGER32_LAT"},
            {"Logger32 Lon Field", "APP_LOGGER32_LNG"}, {"Logger32 Enable ADIF audit trail", "N"},
            {"IOTA URL", "http://www.rsgbiota.org/api/public/listings/shortlist.csv"},
            {"IOTA British Isles URL", "http://www.telreno.com/awdtrk/iotabritishisles.txt"},
            {"IOTA Arctic Isles URL", "http://www.telreno.com/awdtrk/iotaarcticisles.txt"},
            {"IOTA West Indies URL", "http://www.telreno.com/awdtrk/iotawestindies.txt"},
            {"IOTA Africa URL", "http://www.telreno.com/awdtrk/iota-af.txt"},
            {"IOTA Antarctica URL", "http://www.telreno.com/awdtrk/iota-an.txt"},
            {"IOTA Asia URL", "http://www.telreno.com/awdtrk/iota-as.txt"},
            {"IOTA Europe URL", "http://www.telreno.com/awdtrk/iota-eu.txt"},
            {"IOTA North America URL", "http://www.telreno.com/awdtrk/iota-na.txt"},
            {"IOTA Oceania URL", "http://www.telreno.com/awdtrk/iota-oc.txt"},
            {"IOTA South America URL", "http://www.telreno.com/awdtrk/iota-sa.txt"},
            {"SOTA URL", "http://www.sotadata.org.uk/summitslist.csv"}, {"SOTA Field", "COL_USER_DEFINED_0"}, {"YB6DX Field", "COL_USER_DEFINED_0"},
            {"AAC List Url", "http://www.telreno.com/awdtrk/aac-list.txt"}, {"Dxlab 1010 Field", "0"},
            {"HRD UCDB URL", "https://www.ham-radio-deluxe.com/hrdxmlcountries/UniqueCallSignDatabase.xml"},
            {"HRD Country Files URL", "https://www.ham-radio-deluxe.com/hrdxmlcountries/LogbookCountryDataEx.xml"},
            {"Search Fields\QSO Date", "1"}, {"Search Fields\Call", "2"}, {"Search Fields\Name", "3"},
            {"Search Fields\Country", "4"}, {"Search Fields\Mode", "5"}}
        ' The icons default to YES (YB6DX excepted above) and the other search fields to 0.
        showSettings(Function(name)
                         ' The order of the tests matters. YB6DX is in the dictionary, so it stays
                         ' NO before the Show Icon rule makes every other icon YES, including the
                         ' Show Icon Print radio pair.
                         If defaults.ContainsKey(name) Then Return defaults(name)
                         If name.StartsWith("Show Icon ") Then Return "YES"
                         ' Every search field without a listed place gets 0, unchecked, so only
                         ' the five listed defaults are checked.
                         If name.StartsWith("Search Fields\") Then Return "0"
                         ' Names with no default keep what is stored. These include the callsign,
                         ' email, operator address and list, log program, ACLog path, the 10-10
                         ' numbers and dates, and the 070, OMISS and 10-10 VP fields.
                         Return savedValue(name)
                     End Function)
    End Sub

    ''' <summary>
    ''' Keeps the OMISS WAS 5 Band and 6 Band groups to the five and six bands those awards count:
    ''' a box checked beyond that is unchecked again.
    ''' </summary>
    Private Sub checkOMISSWAS_CheckedChanged(sender As Object, e As EventArgs) Handles checkOMISSWAS5B10.CheckedChanged, checkOMISSWAS5B15.CheckedChanged, checkOMISSWAS5B17.CheckedChanged, checkOMISSWAS5B20.CheckedChanged, checkOMISSWAS5B40.CheckedChanged, checkOMISSWAS5B80.CheckedChanged, checkOMISSWAS5B160.CheckedChanged, checkOMISSWAS6B10.CheckedChanged, checkOMISSWAS6B15.CheckedChanged, checkOMISSWAS6B17.CheckedChanged, checkOMISSWAS6B20.CheckedChanged, checkOMISSWAS6B40.CheckedChanged, checkOMISSWAS6B80.CheckedChanged, checkOMISSWAS6B160.CheckedChanged
        ' sender is converted to CheckBox implicitly. The group sets the limit: 5 inside
        ' groupOMISSWAS5B, 6 otherwise.
        Dim box As CheckBox = sender
        Dim limit As Integer = If(box.Parent Is groupOMISSWAS5B, 5, 6)
        ' Only a box being checked is tested. Unchecking it below raises this handler again with
        ' Checked False, so it does not loop. Example: with 10, 15, 20, 40 and 80 on in the 5 Band
        ' group, checking 160 makes countChecked for the group return 6, which is above 5, so 160
        ' is cleared and the warning shows.
        If box.Checked And countChecked(box.Parent) > limit Then
            box.Checked = False
            MessageBox.Show("The OMISS WAS " & limit & " Band award counts " & limit & " bands. Uncheck another band first.", "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>"All" checks or clears every box of its group.</summary>
    Private Sub checkAll_CheckedChanged(sender As Object, e As EventArgs) Handles CheckWasAll.CheckedChanged, checkIconAll.CheckedChanged
        ' The loop covers every control in the All box's group, including All itself. Setting All
        ' to its own value raises no further event. Every box that changes raises its own
        ' CheckedChanged, and every control in the group must be a CheckBox.
        Dim all As CheckBox = sender
        For Each box As CheckBox In all.Parent.Controls
            box.Checked = all.Checked
        Next
    End Sub

    ''' <summary>
    ''' Writes every option on the form under HKCU SOFTWARE\TELRENO\Award Tracker, then reloads
    ''' settings, makes sure a log data file is chosen and optionally syncs the log. Three checks
    ''' can stop the save early: debug without callsign or email, no callsign, and fewer than two
    ''' WAS summary bands. Each shows a message and exits, and only the first exits before anything
    ''' is written.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' K walks the search list. tField and tListField are set to Nothing before each use, so a
        ' picker with no selection leaves Nothing rather than the previous field's name.
        Dim K As Long
        Dim tField As String
        Dim tListField As String

        ' Save configuration options to the database.

        If Me.optDebugYes.Checked = True Then
            ' If debug is enabled then make sure Callsign and Email are also entered
            If txtDebugCall.Text.Trim = Nothing Or txtDebugEmail.Text.Trim = Nothing Then
                ' The Trim = Nothing test above is true for an empty or all-space box, because
                ' VB's string = treats Nothing as an empty string. Nothing has been written yet at
                ' this point.
                MessageBox.Show("To enable debug you must also enter your callsign and email address", "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' With debug on, frmMain's Debug menu is enabled at once, before the rest is saved.
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Debug", "YES")
            frmMain.DebugToolStripMenuItem.Enabled = True
        ElseIf optDebugNo.Checked = True Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Debug", "NO")

            ' Turning debug off deletes the debug log under datapath immediately, even if a later
            ' check stops the save.
            If File.Exists(datapath & "\debug.log") Then File.Delete(datapath & "\debug.log")
            frmMain.DebugToolStripMenuItem.Enabled = False
        End If

        ' This test fails only when debug is off, since debug on with an empty callsign has
        ' already exited. By then Debug NO has been written and the debug log may be gone.
        If txtDebugCall.Text.Trim = Nothing Then
            MessageBox.Show("Your Callsign is required for some awards to be calculated.  Please enter your callsign in the operator section.", "Award Tracker - Alert", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The callsign is stored under Debug Callsign whether or not debug is on; showSettings
        ' fills txtDebugCall from the same name.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Debug Callsign", txtDebugCall.Text)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Debug Email", txtDebugEmail.Text)

        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator Address1", txtOpAddress1.Text)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator City", txtOpCity.Text)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator State", txtOpState.Text)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator ZipCode", txtOpZip.Text)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator Country", txtOpCountry.Text)

        ' The amount is written only when the Yes button is checked. With No, the stored amount
        ' keeps its old value and the text in the box is not saved.
        If optAssumePowerYes.Checked = True Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Assume TX Power Amt", textAssumePowerAmt.Text)
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Assume TX Power", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Assume TX Power", "NO")
        End If

        If optBandtoFreqYes.Checked = True Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Use Band as Freq", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Use Band as Freq", "NO")
        End If

        ' The order khz, mhz, then source matches showSettings, which treats any value but khz or
        ' mhz as source.
        If radioFmtFreqKhz.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Format Frequency", "khz")
        ElseIf radioFmtFreqMhz.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Format Frequency", "mhz")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Format Frequency", "source")
        End If

        ' This is the inverse of showSettings' Replace: lines A and B are stored as "A|B". A bar
        ' typed inside a line therefore comes back as a line break on reload.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Operator List", Me.textDefaultOperator.Text.Replace(vbCrLf, "|"))

        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Internet Check", textUrlInternetCheck.Text)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Award Urls File", textAwardUrls.Text)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url Country File", textCountryFile.Text)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "url County File", textCountyFile.Text)

        ' Any state other than the Award Tracker button stores "system default"; showSettings
        ' looks only for "award tracker".
        If Me.optWebBrowserAwardTracker.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Web Browser", "award tracker")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Web Browser", "system default")
        End If

        ' Bands that can be selected for printing WAS.
        Dim iWasCnt As Short = 0
        ' The count only decides whether the save goes on. With fewer than two boxes, such as only
        ' 20m, the message shows and the save stops. By then the debug, callsign, operator, power,
        ' format, operator list, URL and browser settings are already written.
        If CheckWas70cm.Checked Then iWasCnt += 1
        If CheckWas125m.Checked Then iWasCnt += 1
        If CheckWas2m.Checked Then iWasCnt += 1
        If checkWas6m.Checked Then iWasCnt += 1
        If checkWas10m.Checked Then iWasCnt += 1
        If checkWas12m.Checked Then iWasCnt += 1
        If checkWas15m.Checked Then iWasCnt += 1
        If checkWas17m.Checked Then iWasCnt += 1
        If checkWas20m.Checked Then iWasCnt += 1
        If checkWas30m.Checked Then iWasCnt += 1
        If checkWas40m.Checked Then iWasCnt += 1
        If checkWas60m.Checked Then iWasCnt += 1
        If checkWas80m.Checked Then iWasCnt += 1
        If checkWas160m.Checked Then iWasCnt += 1
        ' The band list below relies on this check: with at least two bands it is never a lone
        ' bar.
        If iWasCnt < 2 Then
            MessageBox.Show("The General Award WAS Summary requires at least two options to be selected", "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Each icon box is stored as YES or NO under Show Icon plus the name showSettings uses.
        ' checkIconAll itself has no setting.
        If checkIconARRL.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon ARRL", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon ARRL", "NO")
        End If

        If checkIconTenTen.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon TenTen", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon TenTen", "NO")
        End If

        If CheckIconCQ.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon CQ", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon CQ", "NO")
        End If

        If checkIconUSACA.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon USA-CA", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon USA-CA", "NO")
        End If

        If checkIcon070.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon 070", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon 070", "NO")
        End If

        If checkIconOMISS.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon OMISS", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon OMISS", "NO")
        End If

        If checkIconEPC.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon EPC", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon EPC", "NO")
        End If

        If checkIconRAC.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon RAC", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon RAC", "NO")
        End If

        If checkIconIOTA.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon IOTA", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon IOTA", "NO")
        End If

        If checkIconAAC.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon AAC", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon AAC", "NO")
        End If

        If checkIconGeneral.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon General", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon General", "NO")
        End If

        If checkIconYb6Dx.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon YB6DX", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon YB6DX", "NO")
        End If

        If checkIconSearch.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon Search", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon Search", "NO")
        End If

        If checkIconSOTA.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon SOTA", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon SOTA", "NO")
        End If

        ' Show Icon Print comes from a radio pair, not from the icon group. It shares the Show
        ' Icon prefix that the Reset defaults answer with YES.
        If optShowPrintIconYes.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon Print", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Icon Print", "NO")
        End If

        If optShowSummariesYes.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Summaries", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Show Summaries", "NO")
        End If

        If radioExportCSVHeadYes.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Export CSV Headers", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Export CSV Headers", "NO")
        End If

        ' The fallback order is Tab, Pipe, then Comma, the same order showSettings uses.
        If Me.optCSVTab.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "CSV Export Delimiter", "Tab")
        ElseIf Me.optCSVPipe.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "CSV Export Delimiter", "Pipe")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "CSV Export Delimiter", "Comma")
        End If

        ' optCSVQuoteNo is the first button of its pair in showSettings, so only a stored NO turns
        ' quotes off. This write stores only YES or NO.
        If optCSVQuoteYes.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "CSV Export Quotes", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "CSV Export Quotes", "NO")
        End If

        If optUpdateYes.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Check Updates", "YES")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Check Updates", "NO")
        End If

        ' The shown item is mapped to the stored LogProgram text and to the lower-case logProgram
        ' value that the rest of Save tests. Under Option Compare Text these tests ignore case in
        ' any event. With no item selected, none of the tests match: LogProgram keeps its stored
        ' value, logProgram is left as it was, and only a debug line is written.
        If cmbLogProgram.Text.ToLower = "aclog" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "ACLog")
            logProgram = "aclog"
        ElseIf cmbLogProgram.Text.ToLower = "log4om" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "log4om")
            logProgram = "log4om"
        ElseIf cmbLogProgram.Text.ToLower = "logger32" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "logger32")
            logProgram = "logger32"
        ElseIf cmbLogProgram.Text.ToLower = "micro log" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "Micro Log")
            logProgram = "micro log"
        ElseIf cmbLogProgram.Text.ToLower = "netlogger" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "netlogger")
            logProgram = "netlogger"
        ElseIf cmbLogProgram.Text.ToLower = "ham radio deluxe" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "Ham Radio Deluxe")
            logProgram = "ham radio deluxe"
        ElseIf cmbLogProgram.Text.ToLower = "psk express" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "PSK Express")
            logProgram = "psk express"
        ElseIf cmbLogProgram.Text.ToLower = "adif file" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "ADIF File")
            logProgram = "adif file"
        ElseIf cmbLogProgram.Text.ToLower = "adif - lotw" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "ADIF - LOTW")
            logProgram = "adif - lotw"
        ElseIf cmbLogProgram.Text.ToLower = "dxbase" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "DXBase")
            logProgram = "dxbase"
        ElseIf cmbLogProgram.Text.ToLower = "dxlab" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "DXLab")
            logProgram = "dxlab"
        ElseIf cmbLogProgram.Text.ToLower = "commcat 4.x" Then
            ' CommCat 4.x is stored as CommCat and logProgram becomes commcat, the value the sync
            ' branch below tests.
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "CommCat")
            logProgram = "commcat"
        ElseIf cmbLogProgram.Text.ToLower = "cqlog" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "CQLog")
            logProgram = "cqlog"
        ElseIf cmbLogProgram.Text.ToLower = "qso manager" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "QSO Manager")
            logProgram = "qso manager"
        ElseIf cmbLogProgram.Text.ToLower = "swisslog" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "Swisslog")
            logProgram = "swisslog"
        ElseIf cmbLogProgram.Text.ToLower = "xmlog" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "LogProgram", "XMLog")
            logProgram = "xmlog"
        Else
            ' Yikes, how did we get here?
            writeDebug("frmCongigure : btnSave_Click : Error : Invalid value for cmbLogProgram -> " & cmbLogProgram.Text, True)
        End If

        ' The order is Card, LOTW+Card, then LOTW, mirroring the fallback in showSettings.
        If optArrlQslCard.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ARRL Default Qsl Type", "Card")
        ElseIf optArrlQslLotwCard.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ARRL Default Qsl Type", "LOTW+Card")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ARRL Default Qsl Type", "LOTW")
        End If

        ' Save TenTen QSO Party Configuration options.
        tField = Nothing
        ' Index n maps to COL_USER_DEFINED_n for 0 to 9, the reverse of fieldIndex. With no
        ' selection (-1), tField stays Nothing and Nothing is passed on.
        If cmbVPField.SelectedIndex = 0 Then
            tField = "COL_USER_DEFINED_0"
        ElseIf cmbVPField.SelectedIndex = 1 Then
            tField = "COL_USER_DEFINED_1"
        ElseIf cmbVPField.SelectedIndex = 2 Then
            tField = "COL_USER_DEFINED_2"
        ElseIf cmbVPField.SelectedIndex = 3 Then
            tField = "COL_USER_DEFINED_3"
        ElseIf cmbVPField.SelectedIndex = 4 Then
            tField = "COL_USER_DEFINED_4"
        ElseIf cmbVPField.SelectedIndex = 5 Then
            tField = "COL_USER_DEFINED_5"
        ElseIf cmbVPField.SelectedIndex = 6 Then
            tField = "COL_USER_DEFINED_6"
        ElseIf cmbVPField.SelectedIndex = 7 Then
            tField = "COL_USER_DEFINED_7"
        ElseIf cmbVPField.SelectedIndex = 8 Then
            tField = "COL_USER_DEFINED_8"
        ElseIf cmbVPField.SelectedIndex = 9 Then
            tField = "COL_USER_DEFINED_9"
        End If

        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 VP Field", tField)
        ' The global is set directly as well as in the registry, so tentenvpField holds the new
        ' field at once.
        tentenvpField = tField

        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Number", Me.txtTenTenNumber.Text)
        tentenvpDate = Me.txtTenTenNumber.Text
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 VP Number", Me.txtTenTenVPNumber.Text)
        tentenvpDate = Me.txtTenTenVPNumber.Text
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Date", Me.txtTenTenDate.Text)
        tentenDate = Me.txtTenTenDate.Text
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 VP Date", Me.txtTenTenVPDate.Text)
        tentenvpDate = Me.txtTenTenVPDate.Text

        ' Besides the stored YES or NO, frmMain's Import menu item is shown or hidden at once and
        ' tentenImportMenu is set to match.
        If Me.radioTenTenImportYes.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Show Import", "YES")
            tentenImportMenu = True
            frmMain.ImportToolStripMenuItem.Visible = True
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Show Import", "NO")
            tentenImportMenu = False
            frmMain.ImportToolStripMenuItem.Visible = False
        End If

        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Volunteers Url", txt1010VolunteersUrl.Text)
        ' Save 070 Club Configuration options.
        tField = Nothing
        ' The 070 field uses the same index-to-name mapping as the 10-10 VP field. No global is
        ' set for it here.
        If cmb070Field.SelectedIndex = 0 Then
            tField = "COL_USER_DEFINED_0"
        ElseIf cmb070Field.SelectedIndex = 1 Then
            tField = "COL_USER_DEFINED_1"
        ElseIf cmb070Field.SelectedIndex = 2 Then
            tField = "COL_USER_DEFINED_2"
        ElseIf cmb070Field.SelectedIndex = 3 Then
            tField = "COL_USER_DEFINED_3"
        ElseIf cmb070Field.SelectedIndex = 4 Then
            tField = "COL_USER_DEFINED_4"
        ElseIf cmb070Field.SelectedIndex = 5 Then
            tField = "COL_USER_DEFINED_5"
        ElseIf cmb070Field.SelectedIndex = 6 Then
            tField = "COL_USER_DEFINED_6"
        ElseIf cmb070Field.SelectedIndex = 7 Then
            tField = "COL_USER_DEFINED_7"
        ElseIf cmb070Field.SelectedIndex = 8 Then
            tField = "COL_USER_DEFINED_8"
        ElseIf cmb070Field.SelectedIndex = 9 Then
            tField = "COL_USER_DEFINED_9"
        End If

        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "070 Field", tField)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "070 PSK Golf URL", text070PSKGolf.Text)

        ' The list is built in a fixed band order, 70 cm through 160 m, whatever the order of the
        ' controls.
        Dim bandListWASSummary As String = "|"

        ' Each number here must equal Val of the matching box name after its eighth character, or
        ' that box will not be checked on reload.
        If CheckWas70cm.Checked Then bandListWASSummary = bandListWASSummary & "70|"
        If CheckWas125m.Checked Then bandListWASSummary = bandListWASSummary & "125|"
        If CheckWas2m.Checked Then bandListWASSummary = bandListWASSummary & "2|"
        If checkWas6m.Checked Then bandListWASSummary = bandListWASSummary & "6|"
        If checkWas10m.Checked Then bandListWASSummary = bandListWASSummary & "10|"
        If checkWas12m.Checked Then bandListWASSummary = bandListWASSummary & "12|"
        If checkWas15m.Checked Then bandListWASSummary = bandListWASSummary & "15|"
        If checkWas17m.Checked Then bandListWASSummary = bandListWASSummary & "17|"
        If checkWas20m.Checked Then bandListWASSummary = bandListWASSummary & "20|"
        If checkWas30m.Checked Then bandListWASSummary = bandListWASSummary & "30|"
        If checkWas40m.Checked Then bandListWASSummary = bandListWASSummary & "40|"
        If checkWas60m.Checked Then bandListWASSummary = bandListWASSummary & "60|"
        If checkWas80m.Checked Then bandListWASSummary = bandListWASSummary & "80|"
        If checkWas160m.Checked Then bandListWASSummary = bandListWASSummary & "160|"
        ' Example: with 10 and 20 checked, the string is "|10|20|", and Substring(1, Length - 2)
        ' drops the first and last bar, leaving "10|20". The earlier count check means the string
        ' is never the lone bar that would make Length - 2 negative.
        bandListWASSummary = bandListWASSummary.Trim.Substring(1, bandListWASSummary.Length - 2)
        ' WASSummaryList gets the split array, {"10", "20"} in that example, so the new bands
        ' apply without waiting for the reload.
        WASSummaryList = Split(bandListWASSummary, "|")
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "WAS Summary Bands", bandListWASSummary)

        ' Save OMISS Party Configuration options.
        tField = Nothing
        ' The OMISS field uses the same index mapping, and an empty selection again passes
        ' Nothing.
        If cmbOMISSField.SelectedIndex = 0 Then
            tField = "COL_USER_DEFINED_0"
        ElseIf cmbOMISSField.SelectedIndex = 1 Then
            tField = "COL_USER_DEFINED_1"
        ElseIf cmbOMISSField.SelectedIndex = 2 Then
            tField = "COL_USER_DEFINED_2"
        ElseIf cmbOMISSField.SelectedIndex = 3 Then
            tField = "COL_USER_DEFINED_3"
        ElseIf cmbOMISSField.SelectedIndex = 4 Then
            tField = "COL_USER_DEFINED_4"
        ElseIf cmbOMISSField.SelectedIndex = 5 Then
            tField = "COL_USER_DEFINED_5"
        ElseIf cmbOMISSField.SelectedIndex = 6 Then
            tField = "COL_USER_DEFINED_6"
        ElseIf cmbOMISSField.SelectedIndex = 7 Then
            tField = "COL_USER_DEFINED_7"
        ElseIf cmbOMISSField.SelectedIndex = 8 Then
            tField = "COL_USER_DEFINED_8"
        ElseIf cmbOMISSField.SelectedIndex = 9 Then
            tField = "COL_USER_DEFINED_9"
        End If

        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "OMISS Field", tField)

        ' The & operator treats a Nothing start as empty, so the first band gives "10|". Bands are
        ' taken in the order 10, 15, 17, 20, 40, 80, 160.
        tListField = Nothing
        If checkOMISSWAS5B10.Checked = True Then
            tListField = tListField & "10" & "|"
        End If
        If checkOMISSWAS5B15.Checked = True Then
            tListField = tListField & "15" & "|"
        End If
        If checkOMISSWAS5B17.Checked = True Then
            tListField = tListField & "17" & "|"
        End If
        If checkOMISSWAS5B20.Checked = True Then
            tListField = tListField & "20" & "|"
        End If
        If checkOMISSWAS5B40.Checked = True Then
            tListField = tListField & "40" & "|"
        End If
        If checkOMISSWAS5B80.Checked = True Then
            tListField = tListField & "80" & "|"
        End If
        If checkOMISSWAS5B160.Checked = True Then
            tListField = tListField & "160" & "|"
        End If
        ' The <> Nothing test is false for a Nothing or empty string. With no box checked, nothing
        ' is trimmed and Nothing is written. Otherwise the trailing bar goes, so "10|15|20|"
        ' becomes "10|15|20".
        If tListField <> Nothing Then tListField = tListField.Substring(0, tListField.Length - 1)
        ' Only the change handler limits how many bands are checked; Save does not count them.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "OMISS WAS5Band", tListField)

        ' The 6 Band list is built the same way from its own boxes.
        tListField = Nothing
        If checkOMISSWAS6B10.Checked = True Then
            tListField = tListField & "10" & "|"
        End If
        If checkOMISSWAS6B15.Checked = True Then
            tListField = tListField & "15" & "|"
        End If
        If checkOMISSWAS6B17.Checked = True Then
            tListField = tListField & "17" & "|"
        End If
        If checkOMISSWAS6B20.Checked = True Then
            tListField = tListField & "20" & "|"
        End If
        If checkOMISSWAS6B40.Checked = True Then
            tListField = tListField & "40" & "|"
        End If
        If checkOMISSWAS6B80.Checked = True Then
            tListField = tListField & "80" & "|"
        End If
        If checkOMISSWAS6B160.Checked = True Then
            tListField = tListField & "160" & "|"
        End If
        If tListField <> Nothing Then tListField = tListField.Substring(0, tListField.Length - 1)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "OMISS WAS6Band", tListField)

        ' ACLog data load location.  This is required so that we are able to read the
        ' file to count ADIF's.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog ADIFCnt.txt URL", Me.textACLogAdifCntURL.Text.Trim)

        ' ACLog prefix file used to import ACLog's pre-configured list of prefixes.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog arrlpre2.txt URL", Me.textACLogPfxURL.Text.Trim)

        ' ACLog version 3.1 location.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog3.1 ADIFCnt.txt URL", Me.textACLog31AdifCntURL.Text.Trim)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog3.1 arrlpre2.txt URL", Me.textACLog31PfxURL.Text.Trim)
        ' The ACLog path and URLs are stored trimmed, unlike the IOTA and SOTA URLs further down.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog Path", Me.textACLogPath.Text.Trim)

        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog FCC Url", Me.textFCCUrl.Text.Trim)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog RAC Url", Me.textRACUrl.Text.Trim)

        ' Load and Manual are the two stored values. showSettings checks the Load button only for
        ' Load, in any case.
        If radiodataSyncLoad.Checked = True Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog Sync", "Load")
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog Sync", "Manual")
        End If

        ' Stored as Yes or No. showSettings compares with YES, which matches only because Option
        ' Compare Text makes the comparison case-insensitive. aclogComentAddress takes the new
        ' value at once.
        If radioACLogCommentAddressYes.Checked Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog Comment as Address", "Yes")
            aclogComentAddress = True
        Else
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog Comment as Address", "No")
            aclogComentAddress = False
        End If

        ' Save default ACLog configuration options.
        If cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "Comment" Then
            ' The picker's items are compared by their text, so they must read Comment and User
            ' Defined 0 to 9. showSettings always leaves an item selected, so SelectedIndex is not
            ' -1 in these tests.
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_COMMENT")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 0" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_0")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 1" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_1")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 2" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_2")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 3" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_3")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 4" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_4")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 5" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_5")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 6" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_6")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 7" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_7")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 8" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_8")
        ElseIf cmbACLogQTHField.Items(cmbACLogQTHField.SelectedIndex) = "User Defined 9" Then
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_9")
        Else
            ' Any other item text falls back to User Defined 0, the same fallback showSettings
            ' uses for an unset value.
            Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "ACLog QTH Field", "COL_USER_DEFINED_0")
        End If

        ' Logger32 Boxes
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Path", txtLogger32Path.Text.Trim)
        ' The latitude and longitude field names are stored in upper case, so app_logger32_lat is
        ' saved as APP_LOGGER32_LAT.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Lat Field", txtLogger32Lat.Text.Trim.ToUpper)
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Lon Field", txtLogger32Lon.Text.Trim.ToUpper)

        ' Logger32 ini file location.
        l32IniPath = txtLogger32Path.Text.Trim & "\" & "logger32.ini"

        ' Logger32 Enable/Disable ADIF Audit Trail.  Save this in logger32.ini
        If checkLogger32EnableAudit.Enabled = True Then
            ' l32IniPath was just rebuilt from the Logger32 Path box, so C:\Logger32 gives
            ' C:\Logger32\logger32.ini. The ini written below is in the folder typed now, while
            ' Enabled came from the path known when the form was shown.
            writeDebug("frmConfigure : btnSave_Click : checkLogger32EnableAudit Enabled -> True", True)
            If checkLogger32EnableAudit.Checked = True Then
                writeDebug("frmConfigure : btnSave_Click : checkLogger32EnableAudit Checked -> True", True)
                writeDebug("frmConfigure : btnSave_Click : Save ADIF Audit Trail Value -> 1", True)

                ' The ini is loaded, changed and saved back through l32Ini, and the registry flag
                ' is written only after the save. If one of these calls throws, the flag below is
                ' not written.
                l32Ini.Load(l32IniPath, False)
                l32Ini.SetKeyValue("Globals", "Adif Audit Trail", "1")
                l32Ini.Save(l32IniPath)
                Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Enable ADIF audit trail", "Y")
            Else
                writeDebug("frmConfigure : btnSave_Click : checkLogger32EnableAudit Checked -> False", True)
                writeDebug("frmConfigure : btnSave_Click : Save ADIF Audit Trail Value -> 0", True)

                l32Ini.Load(l32IniPath, False)
                l32Ini.SetKeyValue("Globals", "ADIF Audit Trail", "0")
                l32Ini.Save(l32IniPath)
                Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Logger32 Enable ADIF audit trail", "N")
            End If
        End If

        ' Save the Custom Fields that are selected for inclusion in search.
        For K = 0 To chkListFields.Items.Count - 1
            ' A checked field stores its 1-based list position and an unchecked field stores 0;
            ' showSearchFields turns these back into an order. Example: QSO Date, Call, Mode
            ' (unchecked), Name store 1, 2, 0, 4. On reload slot 3 is free and Mode fills it, so
            ' the same order comes back.
            If chkListFields.GetItemCheckState(K) = CheckState.Checked Then
                ' Checked
                WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", chkListFields.Items(K), K + 1)
            Else
                ' Unchecked
                WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", chkListFields.Items(K), 0)
            End If
        Next

        ' The IOTA URLs are written as typed, without Trim.
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA URL", Me.txtIOTAUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA British Isles URL", Me.txtIOTABritishIslesUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Arctic Isles URL", Me.txtIOTAArcticIslesUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA West Indies URL", Me.txtIOTAWestIndiesUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Africa URL", Me.txtIOTAAfricaUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Antarctica URL", Me.txtIOTAAntarcticaUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Asia URL", Me.txtIOTAAsiaUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Europe URL", Me.txtIOTAEuropeUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA North America URL", Me.txtIOTANorthAmericaUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA Oceania URL", Me.txtIOTAOceaniaUrl.Text)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "IOTA South America URL", Me.txtIOTASouthAmericaUrl.Text)

        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA URL", txtSOTAUrl.Text)
        ' This uses the same text-based mapping as the QTH field, without the Comment item.
        ' showSettings never leaves this picker unselected.
        If cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 0" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_0")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 1" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_1")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 2" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_2")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 3" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_3")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 4" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_4")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 5" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_5")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 6" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_6")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 7" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_7")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 8" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_8")
        ElseIf cmbSOTAField.Items(cmbSOTAField.SelectedIndex) = "User Defined 9" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_9")
        Else
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "SOTA Field", "COL_USER_DEFINED_0")
        End If

        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "AAC List Url", textAACListUrl.Text)

        ' The Dxlab 10-10 picker uses the same mapping. Its Reset default "0" is shown as User
        ' Defined 0, so saving after Reset stores COL_USER_DEFINED_0.
        If cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 0" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_0")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 1" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_1")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 2" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_2")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 3" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_3")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 4" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_4")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 5" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_5")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 6" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_6")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 7" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_7")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 8" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_8")
        ElseIf cmbDxlab1010.Items(cmbDxlab1010.SelectedIndex) = "User Defined 9" Then
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_9")
        Else
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Dxlab 1010 Field", "COL_USER_DEFINED_0")
        End If

        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "HRD UCDB URL", textHRDUCDBURL.Text.Trim)
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "HRD Country Files URL", textHRDCountryURL.Text.Trim)

        tField = Nothing
        ' YB6DX uses the index mapping again, so an empty selection here passes Nothing, unlike
        ' the SOTA and Dxlab pickers.
        If cmbYB6DXField.SelectedIndex = 0 Then
            tField = "COL_USER_DEFINED_0"
        ElseIf cmbYB6DXField.SelectedIndex = 1 Then
            tField = "COL_USER_DEFINED_1"
        ElseIf cmbYB6DXField.SelectedIndex = 2 Then
            tField = "COL_USER_DEFINED_2"
        ElseIf cmbYB6DXField.SelectedIndex = 3 Then
            tField = "COL_USER_DEFINED_3"
        ElseIf cmbYB6DXField.SelectedIndex = 4 Then
            tField = "COL_USER_DEFINED_4"
        ElseIf cmbYB6DXField.SelectedIndex = 5 Then
            tField = "COL_USER_DEFINED_5"
        ElseIf cmbYB6DXField.SelectedIndex = 6 Then
            tField = "COL_USER_DEFINED_6"
        ElseIf cmbYB6DXField.SelectedIndex = 7 Then
            tField = "COL_USER_DEFINED_7"
        ElseIf cmbYB6DXField.SelectedIndex = 8 Then
            tField = "COL_USER_DEFINED_8"
        ElseIf cmbYB6DXField.SelectedIndex = 9 Then
            tField = "COL_USER_DEFINED_9"
        End If

        ' Every setting is written by this point. The reload and status refresh below run before
        ' the data file is checked.
        Call WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "YB6DX Field", tField)
        ' Reload current settings
        Call LoadSettings()
        ' Show database status
        Call populateDbStatus()


        ' For any program other than Ham Radio Deluxe, a Nothing, empty or "0" dataFile counts as
        ' unset. The user is sent to frmMain's Open menu handler and the save returns early: the
        ' form stays open, no sync runs and the main icons are not refreshed.
        If logProgram <> "ham radio deluxe" And (dataFile = Nothing Or dataFile = "0") Then
            ' We are spinning our wheels if we can not find the datafile.
            MessageBox.Show(("Data file not found.  Please select your log programs data file"), "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Let user now get the data file located
            frmMain.OpenToolStripMenuItem_Click(sender, e)

            ' Reset firstRun Value
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "First Run", "NO")
            ' First Run is cleared on both early exits as well as at the end, so every save that
            ' passes the three checks clears it.
            firstRun = False

            Exit Sub
        ElseIf logProgram = "ham radio deluxe" And dataFile = "0" Then
            ' We are spinning our wheels if we can not find the datafile.
            MessageBox.Show(("Database not set.  Please select your Ham Radio Deluxe Database"), "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Let user now get the data file located
            frmMain.OpenToolStripMenuItem_Click(sender, e)

            ' Reset firstRun Value
            WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "First Run", "NO")
            ' For Ham Radio Deluxe only "0" counts as unset, and an empty dataFile goes on to the
            ' sync step. After the Open handler, checkLastHrdDb and populateDbStatus run before
            ' the early return, which again leaves the form open.
            firstRun = False

            ' Find last active database so it can be updated.
            Call checkLastHrdDb()
            ' Loading database status when the program loads
            Call populateDbStatus()

            Exit Sub
        ElseIf dataSync = "load" Then
            ' frmLoadDatabase is shown as a child of frmMain before any of its sync methods is
            ' called below. Refresh then repaints this form.
            frmLoadDatabase.MdiParent = frmMain
            frmLoadDatabase.Show()

            Refresh()
        End If

        ' Load the database
        If logProgram = "micro log" Then
            ' Each logging program reads its own last-used file from the registry, replacing the
            ' dataFile value set by the reload above.
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastMicroLog", sErr)
            ' Every sync call below is skipped unless dataSync is "load", compared without regard
            ' to case.
            If dataSync = "load" Then frmLoadDatabase.syncMicroLog()
        ElseIf logProgram = "ham radio deluxe" Then
            ' No need to do anything here.
            If dataSync = "load" Then frmLoadDatabase.syncHamRadioDeluxe()
        ElseIf logProgram = "aclog" Then
            ' Each branch reads a different last-file value name. A program added to the list
            ' needs a branch here as well as in the mapping above.
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastACLog", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncACLog4()
        ElseIf logProgram = "logger32" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastLogger32", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncLogger32()
            ' Logger32 gets a second sync for the ADIF audit trail when l32AdifAudit is set and
            ' syncing on load is chosen.
            If dataSync = "load" And l32AdifAudit Then frmLoadDatabase.syncLogger32AdifAudit()
        ElseIf logProgram = "log4om" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastLog4om", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncLog4om()
        ElseIf logProgram = "psk express" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastPSKExpress", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncPSKExpress()
        ElseIf logProgram = "dxlab" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastDXLab", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncDXLab()
        ElseIf logProgram = "commcat" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastCommCat", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncCommCat()
        ElseIf logProgram = "adif file" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastADIFFile", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncADIFFile()
        ElseIf logProgram = "qso manager" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastQSOManager", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncQsoManager()
        ElseIf logProgram = "adif - lotw" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastLOTWFile", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncLOTWFile()
        ElseIf logProgram = "netlogger" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastNetLogger", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncNetLoggerFile()
        ElseIf logProgram = "cqlog" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastCQLog", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncCQLog()
        ElseIf logProgram = "dxbase" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastDXBase", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncDXBase()
        ElseIf logProgram = "swisslog" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastSwisslog", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncSwisslog()
        ElseIf logProgram = "xmlog" Then
            dataFile = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastXMLog", sErr)
            If dataSync = "load" Then frmLoadDatabase.syncXMLog()
        End If

        ' Reset firstRun Value
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "First Run", "NO")
        firstRun = False


        ' Determine if Link Icons should be displayed on the Main Menu
        writeDebug("frmConfigure : btnSave_Click -> Execute showHideMainIcons()", True)
        ' Reached only when a data file is set. Icons are shown or hidden according to the new
        ' settings, then this form closes and frmSplash opens as a child of frmMain.
        showHideMainIcons()
        Me.Close()
        frmSplash.MdiParent = frmMain
        frmSplash.Show()

    End Sub

End Class
