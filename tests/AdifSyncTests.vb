Option Compare Text

Imports System.IO

''' <summary>
''' Loads small ADIF logs of each flavour (ADIF File, ADIF - LOTW, NetLogger, Logger32) through the
''' program's own entry points: the start-up sync, File > Open and the Refresh Database button.
''' Each log holds QSOs with optional fields missing and one malformed record (a tag with no
''' length) that the reader warns about and skips.
''' </summary>
Public Class AdifSyncTests
    Private Const Malformed As String = "<CALL>N0BAD <MODE>CW <EOR>"

    Private Function WriteLog(ParamArray records As String()) As String
        Return Ui.WriteFile("log.adi", "Test log <ADIF_VER:5>3.1.0" & vbCrLf & "<EOH>" & vbCrLf & String.Join(vbCrLf, records) & vbCrLf)
    End Function

    ''' <summary>The records, their fields parted by spaces, as LF-ended lines of one field each.</summary>
    Private Function OneFieldALine(ParamArray records As String()) As String
        Return String.Concat(records.Select(Function(r) r.Replace(" <", vbLf & "<") & vbLf))
    End Function

    ''' <summary>Opens the log through File > Open after writing countries.txt into the data folder.</summary>
    Private Sub OpenLog(file As String)
        Ui.WriteCountries()
        Ui.OpenLog(file)
    End Sub

    Private Function Count() As Integer
        Return Ui.RunGet(Function() CInt(Award_Tracker.modMain.countRecords()))
    End Function

    ''' <summary>The given columns of the contact with this call, joined with "|".</summary>
    Private Function Row(callsign As String, columns As String) As String
        Return String.Join(vbLf, Ui.Contacts(columns, callsign))
    End Function

    <Fact>
    Public Sub AdifFileLoadsAtStartWithBandFrequencyAndTimes()
        Dim log As String = WriteLog("<CALL:5>K1ABC <QSO_DATE:8>20230115 <TIME_ON:4>0832 <TIME_OFF:4>0840 <FREQ:6>14.074 <MODE:3>FT8 <EOR>",
                                     Malformed,
                                     "<call:4>G4XY <qso_date:8>20230116 <band:3>40m <mode:2>CW <eor>",
                                     "<CALL:5>JA1AA <QSO_DATE:8>20230117 <TIME_ON:6>091500 <BAND:3>20M <FREQ:6>14.200 <MODE:3>SSB <APP_X:1>Z <EOR>")
        Ui.StartWithLog("ADIF File", "lastADIFFile", log)
        Assert.Equal(3, Count())
        Assert.Contains("Award Tracker - Warning: Invalid ADIF Record: CALL>N0BAD <MODE>CW <EOR>", Ui.Messages)
        Assert.Equal("20230115|0832|0840|14.074|20M|FT8", Row("K1ABC", "COL_QSO_DATE,COL_TIME_ON,COL_TIME_OFF,COL_FREQ,COL_BAND,COL_MODE"))
        Assert.Equal("20230116|0|0|7|40M", Row("G4XY", "COL_QSO_DATE,COL_TIME_ON,COL_TIME_OFF,COL_FREQ,COL_BAND"))
        Assert.Equal("091500|14.2|20M", Row("JA1AA", "COL_TIME_ON,COL_FREQ,COL_BAND"))
    End Sub

    <Fact>
    Public Sub RefreshLoadsTheLogAgain()
        Dim log As String = WriteLog("<CALL:5>K1ABC <QSO_DATE:8>20230115 <BAND:3>20M <EOR>")
        Ui.StartWithLog("ADIF File", "lastADIFFile", log)
        Assert.Equal(1, Count())
        File.AppendAllText(log, "<CALL:4>G4XY <QSO_DATE:8>20230116 <BAND:3>40M <EOR>" & vbCrLf)
        Ui.Run(Sub() Award_Tracker.My.MyProject.Forms.frmMain.toolRefreshData.PerformClick())
        Assert.Equal(2, Count())
        Assert.Equal("40M", Row("G4XY", "COL_BAND"))
    End Sub

    <Fact>
    Public Sub LotwFileOpenedThroughFileOpen()
        Ui.StartWithLog("ADIF - LOTW")
        Dim log As String = WriteLog("<CALL:5>K1ABC <QSO_DATE:8>20230115 <TIME_ON:4>1432 <FREQ:6>14.074 <DXCC:3>291 <APP_LOTW_2XQSL:1>Y <EOR>",
                                     "<CALL:4>G4XY <QSO_DATE:8>20230116 <BAND:3>40M <COUNTRY:7>England <EOR>",
                                     Malformed,
                                     "<CALL:5>JA1AA <QSO_DATE:8>20230117 <MODE:3>SSB <EOR>")
        OpenLog(log)
        Assert.Equal(log, Ui.Setting("lastLOTWFile"))
        Assert.Equal(3, Count())
        Assert.Equal("USA|291|Y|14.074|20M|1432|0", Row("K1ABC", "COL_COUNTRY,COL_DXCC,COL_LOTW_QSL_RCVD,COL_FREQ,COL_BAND,COL_TIME_ON,COL_TIME_OFF"))
        Assert.Equal("England|223|7|40M", Row("G4XY", "COL_COUNTRY,COL_DXCC,COL_FREQ,COL_BAND"))
        Assert.Equal("20230117|SSB", Row("JA1AA", "COL_QSO_DATE,COL_MODE"))
    End Sub

    <Fact>
    Public Sub NetLoggerFileOpenedThroughFileOpenFillsTheUserDefinedColumns()
        Ui.StartWithLog("NetLogger")
        Dim log As String = WriteLog("<CALL:5>K1ABC <QSO_DATE:8>20230115 <TIME_ON:4>0832 <TIME_OFF:4>0840 <FREQ:6>14.074 <COUNTRY:5>Japan <APP_NETLOGGER_CLUB:5>OMISS <APP_NETLOGGER_CLUBMEMBERID:4>1234 <APP_NETLOGGER_NET:4>SSBN <EOR>",
                                     Malformed,
                                     "<CALL:4>G4XY <QSO_DATE:8>20230116 <BAND:3>40M <DXCC:3>223 <EOR>")
        OpenLog(log)
        Assert.Equal(2, Count())
        Assert.Equal("OMISS|1234|SSBN|339|20M|0832|0840", Row("K1ABC", "COL_USER_DEFINED_0,COL_USER_DEFINED_1,COL_USER_DEFINED_2,COL_DXCC,COL_BAND,COL_TIME_ON,COL_TIME_OFF"))
        Assert.Equal("England|7|40M", Row("G4XY", "COL_COUNTRY,COL_FREQ,COL_BAND"))
    End Sub

    ''' <summary>An LF-ended log with one field a line, or with all its records on one line, loads to its last record in each ADIF reader, a comment's line break counted in its length.</summary>
    <Theory>
    <InlineData("ADIF File", "lastADIFFile", False)>
    <InlineData("ADIF - LOTW", "lastLOTWFile", False)>
    <InlineData("NetLogger", "lastNetLogger", False)>
    <InlineData("Logger32", "lastLogger32", False)>
    <InlineData("ADIF File", "lastADIFFile", True)>
    <InlineData("ADIF - LOTW", "lastLOTWFile", True)>
    <InlineData("NetLogger", "lastNetLogger", True)>
    <InlineData("Logger32", "lastLogger32", True)>
    Public Sub LfEndedLogLoadsEveryRecord(program As String, setting As String, oneLine As Boolean)
        Dim records As String() = Enumerable.Range(1, 5).Select(Function(i) "<CALL:4>K" & i & "AB <COMMENT:11>first" & vbCrLf & "line <QSO_DATE:8>2023011" & i & " <BAND:3>20M <APP_LOGGER32_QSO_NUMBER:1>" & i & " <EOR>").ToArray()
        Ui.StartWithLog(program, setting, Ui.WriteFile("log.adi", "Test log" & vbLf & "<EOH>" & vbLf & If(oneLine, String.Concat(records) & vbLf, OneFieldALine(records))))
        Assert.Equal(5, Count())
        Assert.Equal("20230115", Row("K5AB", "COL_QSO_DATE"))
    End Sub

    ''' <summary>Configure > Save syncs the chosen program's log again, NetLogger among them.</summary>
    <Fact>
    Public Sub ConfigureSaveLoadsTheLogAgain()
        Dim log As String = WriteLog("<CALL:5>K1ABC <QSO_DATE:8>20230115 <BAND:3>20M <EOR>")
        Ui.StartWithLog("NetLogger", "lastNetLogger", log, "Debug Callsign", "N0CALL")
        Assert.Equal(1, Count())
        File.AppendAllText(log, "<CALL:4>G4XY <QSO_DATE:8>20230116 <BAND:3>40M <EOR>" & vbCrLf)
        Ui.Run(Sub()
                   Award_Tracker.My.MyProject.Forms.frmMain.ConfigureToolStripMenuItem.PerformClick()
                   Award_Tracker.My.MyProject.Forms.frmConfigure.btnSave.PerformClick()
               End Sub)
        Assert.Equal(2, Count())
    End Sub

    ''' <summary>
    ''' Logger32 at start: user fields and the Lat/Lon fields the settings name go to their columns,
    ''' and with the ADIF audit trail on (LF-ended, one field a line, the deletion on the line that ends the new QSO), the audit file's new QSO, with a two-line comment, is added and its deleted one, numbered above 32767, removed.
    ''' </summary>
    <Fact>
    Public Sub Logger32LoadsAtStartAndAppliesTheAuditTrail()
        Dim folder As String = Ui.NewFolder()
        Dim log As String = WriteLog("<CALL:5>K1ABC <QSO_DATE:8>20230115 <TIME_ON:4>0832 <TIME_OFF:6>084005 <FREQ:6>14.074 <APP_LOGGER32_QSO_NUMBER:1>1 <APP_LOGGER32_USER_1:5>OMISS <APP_LOGGER32_LAT:11>N040 12.000 <EOR>",
                                     Malformed,
                                     "<CALL:4>G4XY <QSO_DATE:8>20230116 <BAND:3>40M <APP_LOGGER32_QSO_NUMBER:5>40000 <EOR>")
        File.WriteAllText(Path.Combine(folder, "ADIF audit trail.txt"),
                          OneFieldALine("<CALL:5>JA1AA <QSO_DATE:8>20230117 <COMMENT:11>first" & vbCrLf & "line <TIME_ON:4>0915 <BAND:3>15M <APP_LOGGER32_QSO_NUMBER:1>3 <EOR>").TrimEnd(CChar(vbLf)) &
                          "<CALL:4>G4XY <APP_LOGGER32_QSO_NUMBER:5>40000 <APP_QSO_DELETED:1>Y <EOR>" & vbLf)
        Ui.StartWithLog("Logger32", "lastLogger32", log, "Logger32 Path", folder, "Logger32 Enable ADIF audit trail", "Y")
        Assert.Equal(2, Count())
        Assert.Equal("1|20230115|083200|084005|20M|OMISS|N040 12.000", Row("K1ABC", "COL_PRIMARY_KEY,COL_QSO_DATE,COL_TIME_ON,COL_TIME_OFF,COL_BAND,COL_USER_DEFINED_0,COL_LAT"))
        Assert.Equal("3|20230117|091500|15M", Row("JA1AA", "COL_PRIMARY_KEY,COL_QSO_DATE,COL_TIME_ON,COL_BAND"))
        Assert.Equal("", Row("G4XY", "COL_CALL"))
    End Sub
End Class
