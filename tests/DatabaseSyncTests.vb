Imports System.IO
Imports System.Text
Imports System.Collections.Generic
Imports System.Data.SQLite

''' <summary>
''' Loading a log from the databases of other logging programs: each test makes the program's own
''' table (an SQLite file stands in for an Access .mdb), starts the program configured for it and
''' opens the log with File > Open (or lets the start-up sync load it), then reads back contacts as
''' call|date|time|band|mode|country.
''' The last QSO of each log leaves the optional columns empty.
''' </summary>
Public Class DatabaseSyncTests

    ''' <summary>
    ''' Dates like 2021/03/07 and times like 14:32 come out as 20210307 and 143200, and ACLog's bare
    ''' band 20 gains an M. The setting ACLog Comment as Address, set to yes here, turns the comment
    ''' into the address.
    ''' </summary>
    <Fact>
    Public Sub ACLogLoadsTblContacts()
        Dim db As String = NewDb("aclog.mdb",
            Table("tblContacts", "fldCall fldAge fldBand fldCheck fldComments fldClass fldContestID fldContinent fldCountryDXCC fldCountryWorked fldCountyR fldCountyS fldCQZone fldFists fldFrequency fldGridR fldGridS fldIOTA fldITUZone fldMode fldNameR fldNameS fldOther1 fldOther2 fldOther3 fldOther4 fldOther5 fldOther6 fldOther7 fldOther8 fldPower fldPrecedence fldPrefix fldPropMode fldSatName fldState fldTenTen fldDateStr fldTimeOnStr fldTimeOffStr fldQSLConfByR fldQSLConfByS"),
            "INSERT INTO tblContacts (fldCall, fldBand, fldMode, fldCountryWorked, fldFrequency, fldDateStr, fldTimeOnStr, fldTimeOffStr, fldCQZone, fldQSLConfByR) VALUES ('K1ABC', '20', 'SSB', 'United States', '14.074', '2021/03/07', '14:32', '14:40', '5', 'CL')",
            "INSERT INTO tblContacts (fldCall, fldBand, fldMode, fldCountryWorked, fldFrequency, fldDateStr, fldTimeOnStr, fldTimeOffStr, fldComments) VALUES ('DL1XYZ', '40', 'CW', 'Germany', '7.010', '2020/12/31', '23:59', '00:05', 'Hauptstr. 1-Berlin')",
            "INSERT INTO tblContacts (fldCall, fldBand, fldMode, fldDateStr, fldTimeOnStr) VALUES ('JA1AAA', '15', 'FT8', '2019/01/02', '09:05')")
        Ui.StartWithLog("ACLog", "ACLog Comment as Address", "yes")
        Ui.OpenLog(db)
        Loaded("DL1XYZ|20201231|235900|40M|CW|Germany", "JA1AAA|20190102|090500|15M|FT8|", "K1ABC|20210307|143200|20M|SSB|United States")
        ' Frequency text is kept as given: 14.074 is neither rounded nor converted.
        Assert.Equal({"14.074"}, Ui.Contacts("COL_FREQ", "K1ABC"))
        ' The comment's parts, one a line, are the address.
        Assert.Equal({"Hauptstr. 1" & vbCrLf & "Berlin"}, Ui.Contacts("COL_ADDRESS", "DL1XYZ"))
    End Sub

    <Fact>
    Public Sub MicroLogLoadsHamLogTableWithTheOwnerFromLogDefaults()
        ' One row in LogDefaultsTable holds the owner's call and station, and HamLogTable holds
        ' the contacts. Its dates use dashes, and 2021-03-07 still comes out as 20210307.
        Dim db As String = NewDb("microlog.mdb",
            Table("HamLogTable", "HisCall UtcQsoDateYmd UtcQsoTimeHm FirstName LastName Age EmailHomeLoc Website StateCodeXmtrLoc CountyXmtrLoc ArrlSectCodeXmtrLoc ContinentXmtrLoc CqWazZoneXmtrLoc GridXmtrLoc LatitudeXmtrLoc LongitudeXmtrLoc IotaCodeXmtrLoc BearingXmtrLoc DistanceXmtrLoc WpxPrefixXmtrLoc TenTenNumber SatelliteName QsoBand QsoFreq QsoMode ReptHis2Me ReptMe2him"),
            Table("LogDefaultsTable", "MyCall MyLatitude MyLongitude MyRig MyAntenna MyXmtrPower"),
            "INSERT INTO LogDefaultsTable VALUES ('W1AW', '41.71N', '72.73W', 'IC-7300', 'Dipole', '100')",
            "INSERT INTO HamLogTable (HisCall, UtcQsoDateYmd, UtcQsoTimeHm, QsoBand, QsoFreq, QsoMode, CqWazZoneXmtrLoc, LatitudeXmtrLoc, LongitudeXmtrLoc) VALUES ('K1ABC', '2021-03-07', '14:32', '20M', '14.250', 'SSB', '5', '33.5S', '97.2W')",
            "INSERT INTO HamLogTable (HisCall, UtcQsoDateYmd, UtcQsoTimeHm, QsoBand, QsoFreq, QsoMode) VALUES ('DL1XYZ', '2020-12-31', '23:59', '40M', '7.010', 'CW')",
            "INSERT INTO HamLogTable (HisCall, UtcQsoDateYmd, UtcQsoTimeHm, QsoBand, QsoMode) VALUES ('JA1AAA', '2019-01-02', '09:05', '15M', 'FT8')")
        Ui.StartWithLog("Micro Log")
        Ui.OpenLog(db)
        ' The sync writes the words QTH and COUNTRY themselves: the columns holding them are named nowhere.
        Loaded("DL1XYZ|20201231|235900|40M|CW|COUNTRY", "JA1AAA|20190102|090500|15M|FT8|COUNTRY", "K1ABC|20210307|143200|20M|SSB|COUNTRY")
    End Sub

    <Fact>
    Public Sub DXLabLoadsQSOsWithTheCountryOfTheDXCCEntity()
        ' Contacts carry only a DXCCId number. The country name comes from the list that
        ' Ui.WriteCountries writes, so that call must come before OpenLog: 291, 230 and 339 give
        ' USA, Germany and Japan.
        Dim db As String = NewDb("dxkeeper.mdb",
            Table("QSOs", "Band Call DXCCId Freq Mode Name Operator QSL_Rcvd QSL_Sent QSL_Via Comment QTH RST_Rcvd RST_Sent State QSLSDATE QSLRDATE TX_Power QSO_Begin QSO_End QSLMsg CONT ITUZ CQZ IOTA CNTY CONTEST_ID GRIDSQUARE SRX STX ADDRESS SAT_NAME SAT_MODE PFX BAND_RX FREQ_RX PROP_MODE APP_DXKeeper_EQSL_QSL_SENT APP_DXKeeper_EQSL_QSL_RCVD APP_DXKeeper_EQSL_QSLSDATE APP_DXKeeper_EQSL_QSLRDATE APP_DXKeeper_LotW_QSL_SENT APP_DXKeeper_LotW_QSL_RCVD APP_DXKeeper_LotW_QSLSDATE APP_DXKeeper_LotW_QSLRDATE ARRL_SECT STATION_CALLSIGN OWNER_CALLSIGN QSO_COMPLETE DISTANCE QSO_RANDOM SRX_STRING STX_STRING AGE EQ_CALL LAT LON RIG RX_PWR SIG SIG_INFO EMAIL WEB SFI A_INDEX K_INDEX QSL_SENT_VIA QSL_RCVD_VIA ANT_AZ ANT_EL FORCE_INIT MAX_BURSTS MS_SHOWER NR_BURSTS NR_PINGS ANT_PATH APP_DXKeeper_USER_DEFINED_0 APP_DXKeeper_USER_DEFINED_1 APP_DXKeeper_USER_DEFINED_2 APP_DXKeeper_USER_DEFINED_3 APP_DXKeeper_USER_DEFINED_4 APP_DXKeeper_USER_DEFINED_5 APP_DXKeeper_USER_DEFINED_6 APP_DXKeeper_USER_DEFINED_7"),
            "INSERT INTO QSOs (Call, Band, Mode, DXCCId, Freq, QSO_Begin, QSO_End, CQZ, ITUZ, QSLSDATE, LAT, LON, APP_DXKeeper_LotW_QSL_SENT) VALUES ('K1ABC', '20M', 'SSB', '291', '14.250', '2021-03-07 14:32:00', '2021-03-07 14:40:00', '5', '8', '2021-03-10', '41 43 N', '72 44 W', 'Y')",
            "INSERT INTO QSOs (Call, Band, Mode, DXCCId, Freq, QSO_Begin, QSO_End) VALUES ('DL1XYZ', '40M', 'CW', '230', '7.010', '2020-12-31 23:59:00', '2021-01-01 00:05:00')",
            "INSERT INTO QSOs (Call, Band, Mode, DXCCId, QSO_Begin) VALUES ('JA1AAA', '15M', 'FT8', '339', '2019-01-02 09:05:00')")
        Ui.StartWithLog("DXLab")
        Ui.WriteCountries()
        Ui.OpenLog(db)
        ' QSO_Begin holds date and time together: 2021-03-07 14:32:00 splits into 20210307 and
        ' 143200.
        Loaded("DL1XYZ|20201231|235900|40M|CW|Germany", "JA1AAA|20190102|090500|15M|FT8|Japan", "K1ABC|20210307|143200|20M|SSB|USA")
        Assert.Equal({"Y"}, Ui.Contacts("COL_LOTW_QSL_SENT", "K1ABC"))
        ' Degrees and minutes become decimal degrees. 41 43 N is 41 + 43/60 = 41.7166666666667,
        ' and 72 44 W is 72 + 44/60 = 72.7333333333333, stored with no sign for W.
        Assert.Equal({"41.7166666666667|72.7333333333333"}, Ui.Contacts("COL_LAT, COL_LON", "K1ABC"))
    End Sub

    <Fact>
    Public Sub PSKExpressLoadsItsSQLiteLogbookAndABlankCountryIsTheUnitedStates()
        ' Only Pkey and date_time carry types. W2XX's Country stays at the empty default, and that
        ' blank is what loads as United States.
        Dim db As String = NewDb("pskexpress.s3db",
            Table("Logbook", "Pkey:INTEGER date_time:DATETIME Callsign Name RSTRCV RSTSNT Band Mode Country State County Grid TenTen Comments QSLSent QSLSentDate QSLRcvd QSLRcvdDate EQSLSent EQSLSentDate EQSLRcvd EQSLRcvdDate LOTWSent LOTWSentDate LOTWRcvd LOTWRcvdDate VP EPC P070"),
            "INSERT INTO Logbook (Pkey, date_time, Callsign, Band, Mode, Country, RSTRCV, RSTSNT, QSLSent, QSLSentDate) VALUES (1, '2021-03-07 14:32:00', 'K1ABC', '20M', 'PSK31', 'Germany', '599', '579', '1', '2021-03-10')",
            "INSERT INTO Logbook (Pkey, date_time, Callsign, Band, Mode, Country) VALUES (2, '2020-12-31 23:59:00', 'DL1XYZ', '40M', 'PSK63', 'Germany')",
            "INSERT INTO Logbook (Pkey, date_time, Callsign, Band, Mode) VALUES (3, '2019-01-02 09:05:00', 'W2XX', '15M', 'PSK31')")
        Ui.StartWithLog("PSK Express")
        Ui.OpenLog(db)
        ' PSK63 stays its own mode and is not merged into PSK31.
        Loaded("DL1XYZ|20201231|235900|40M|PSK63|Germany", "K1ABC|20210307|143200|20M|PSK31|Germany", "W2XX|20190102|090500|15M|PSK31|United States")
    End Sub

    <Fact>
    Public Sub Log4OMLoadsItsSQLiteLog()
        ' AntAz and AntEl default to 0 instead of empty text.
        Dim db As String = NewDb("log4om.SQLite",
            Table("Log", "QsoId:INTEGER Call Address Age AIndex AntAz=0 AntEl=0 Band Comment Cont ContactedOp ContestID Country Cqz Distance Dxcc Eqcall Email EqslQslRDate EqslQslSDate EqslQslRcvd ForceInit Freq FreqRX Gridsquare Iota IotaIslandId Ituz Kindex Lat Lon MaxBursts MsShower Mode MyCity MyCnty MyCountry MyCQZone MyGridSquare Myiota MyIotaIslandId MyItuZone MyName MyPostalCode MyRig MySig MySigInfo MyState MyStreet Name Notes NrBursts NrPings Pfx TheOperator OwnerCallsign Precedence PropMode PublicKey QslMsg QslRDate QslSDate QslRcvd QslRcvdVia QslSent QslSentVia QslVia QsoComplete QsoDate QsoDateOff QsoRandom Qth Rig Sfi RstRcvd RstSent SatMode SatName Sig SigInfo Srx SrxString State StationCallsign Stx StxString Swl TimeOff TimeOn Cnty AntPath ArrlSect ArrlCheck TheClass TenTen Fists FistsCc MyFists LotwQslRcvd LotwQslSent LotwQslRDate LotwQslSDate"),
            "INSERT INTO Log (QsoId, Call, Band, Mode, Country, Freq, QsoDate, TimeOn, TimeOff, Cqz, Dxcc) VALUES (1, 'K1ABC', '20m', 'SSB', 'United States', '14.250', '2021-03-07', '14:32:00', '14:40:00', '5', '291')",
            "INSERT INTO Log (QsoId, Call, Band, Mode, Country, Freq, QsoDate, TimeOn, TimeOff) VALUES (2, 'DL1XYZ', '40m', 'CW', 'Germany', '7.010', '2020-12-31', '23:59:00', '00:05:00')",
            "INSERT INTO Log (QsoId, Call, Band, Mode, QsoDate, TimeOn) VALUES (3, 'JA1AAA', '15m', 'FT8', '2019-01-02', '09:05:00')")
        Ui.StartWithLog("Log4OM")
        Ui.OpenLog(db)
        ' Log4OM's bands are lowercase and stay lowercase in the loaded rows (40m, 15m, 20m).
        Loaded("DL1XYZ|20201231|235900|40m|CW|Germany", "JA1AAA|20190102|090500|15m|FT8|", "K1ABC|20210307|143200|20m|SSB|United States")
    End Sub

    <Fact>
    Public Sub CommCatLoadsMainLog()
        ' Time_Start and Time_End hold date and time together. JA1AAA has no Time_End, Country or
        ' frequency, and it still loads with an empty country.
        Dim db As String = NewDb("commcat.mdb",
            Table("MainLog", "Call Tx_Frequency Rx_Frequency Mode His_RST His_Name His_Email His_URL His_Age Time_Start Time_End QTH State County Country Continent QSL_Note DXCC IOTA Gridsquare CQZone ITUZone WPX_Prefix ten_ten Contest_ID His_Power TX_Power Beam_Heading Comment Band Propagation_Mode Sat_Name Sat_Mode QSL_Address QSL_Received QSL_Sent QSL_Received_Via QSL_Sent_Via"),
            "INSERT INTO MainLog (Call, Band, Mode, Country, Tx_Frequency, Time_Start, Time_End, CQZone, QSL_Received, QSL_Received_Via, QSL_Sent_Via) VALUES ('K1ABC', '20M', 'SSB', 'United States', '14.250', '2021-03-07 14:32:00', '2021-03-07 14:40:00', '5', 'Y', 'LoTW', 'eQSL')",
            "INSERT INTO MainLog (Call, Band, Mode, Country, Tx_Frequency, Time_Start, Time_End) VALUES ('DL1XYZ', '40M', 'CW', 'Germany', '7010000', '2020-12-31 23:59:00', '2021-01-01 00:05:00')",
            "INSERT INTO MainLog (Call, Band, Mode, Time_Start) VALUES ('JA1AAA', '15M', 'FT8', '2019-01-02 09:05:00')")
        Ui.StartWithLog("CommCat")
        Ui.OpenLog(db)
        Loaded("DL1XYZ|20201231|235900|40M|CW|Germany", "JA1AAA|20190102|090500|15M|FT8|", "K1ABC|20210307|143200|20M|SSB|United States")
        ' QSL_Sent_Via eQSL makes eQSL sent Y. The received QSL came via LoTW, so eQSL received
        ' stays N.
        Assert.Equal({"Y|N"}, Ui.Contacts("COL_EQSL_QSL_SENT, COL_EQSL_QSL_RCVD", "K1ABC"))
        ' A dot-free frequency is in Hz, one with a dot in MHz.
        Assert.Equal({"7.01"}, Ui.Contacts("COL_FREQ", "DL1XYZ"))
        ' 14.250 already has a dot, so it is read as MHz and loses only its trailing zero, just as
        ' 7010000 Hz gives 7.01.
        Assert.Equal({"14.25"}, Ui.Contacts("COL_FREQ", "K1ABC"))
    End Sub

    <Fact>
    Public Sub XMLogLoadsMLogWithTheBandOfTheFrequency()
        ' MLog has no band column, so the band follows from Frequency: 14.25 gives 20M, 7.01 gives
        ' 40M and 21.074 gives 15M. JA1AAA's QSLSent and QSLRcvd are NULL, overriding the 0
        ' default, so the load must accept NULLs.
        Dim db As String = NewDb("xmlog.mdb",
            Table("MLog", "Date Time Call RSTOut RSTIn Mode Power QTH Prefix Country QSLVia QSLSent=0 QSLRcvd=0 Name Notes Grid IOTA County State TimeOff SatelliteName SatelliteMode LOTWSent LOTWRCVD eQSLSent eQSLRcvd Frequency"),
            "INSERT INTO MLog (Date, Time, Call, Mode, Country, Frequency, TimeOff, QSLSent) VALUES ('20210307', '1432', 'K1ABC', 'SSB', 'United States', 14.25, '1440', 20210310)",
            "INSERT INTO MLog (Date, Time, Call, Mode, Country, Frequency, TimeOff) VALUES ('20201231', '2359', 'DL1XYZ', 'CW', 'Germany', 7.01, '0005')",
            "INSERT INTO MLog (Date, Time, Call, Mode, Frequency, QSLSent, QSLRcvd) VALUES ('20190102', '0905', 'JA1AAA', 'FT8', 21.074, NULL, NULL)")
        Ui.StartWithLog("XMLog")
        Ui.OpenLog(db)
        ' The date 20210307 with the time 1432 loads as 20210307 and 143200; the time gains
        ' seconds.
        Loaded("DL1XYZ|20201231|235900|40M|CW|Germany", "JA1AAA|20190102|090500|15M|FT8|", "K1ABC|20210307|143200|20M|SSB|United States")
    End Sub

    <Fact>
    Public Sub QSOManagerLoadsTQSOAtStart()
        ' t_QSO has no country column, so every loaded country is empty.
        Dim db As String = NewDb("qsomanager.mdb",
            Table("t_QSO", "ID_QSO WPX Call Nomen QSLManager Address City State ZIP_Code Phone InternetAddress Band Mode Date_QSO Time_On Time_Off RST_Sent RST_Rcvd QSL_Sent QSL_Rcvd Commento QSLPrinted QSLSelected CQ_Zone ITU_Zone"),
            "INSERT INTO t_QSO (ID_QSO, Call, Band, Mode, Date_QSO, Time_On, Time_Off, CQ_Zone) VALUES (1, 'K1ABC', '20M', 'SSB', '2021-03-07', '14:32', '14:40', '5')",
            "INSERT INTO t_QSO (ID_QSO, Call, Band, Mode, Date_QSO, Time_On, Time_Off) VALUES (2, 'DL1XYZ', '40M', 'CW', '2020-12-31', '23:59', '00:05')",
            "INSERT INTO t_QSO (ID_QSO, Call, Band, Mode, Date_QSO, Time_On) VALUES (3, 'JA1AAA', '15M', 'FT8', '2019-01-02', '11:02')")
        ' There is no File > Open here. lastQSOManager names the database, so the start-up sync
        ' alone must load it.
        Ui.StartWithLog("QSO Manager", "lastQSOManager", db)
        Loaded("DL1XYZ|20201231|235900|40M|CW|", "JA1AAA|20190102|110200|15M|FT8|", "K1ABC|20210307|143200|20M|SSB|")
    End Sub

    <Fact>
    Public Sub DXBaseLoadsTheQSOTabWhoseNameNeedsBrackets()
        ' The table and column names contain hyphens, so every statement brackets them, and
        ' reading QSO-TAB needs the same.
        Dim db As String = NewDb("dxbase.mdb",
            Table("QSO-TAB", "QSO-NUMBER QSO-DATE QSO-TIME QSO-CALL QSO-RSTS QSO-RSTR QSO-NAME QSO-QTH QSO-NOTE QSO-CQ-ZONE QSO-ITU-ZONE QSO-MODE QSO-FREQ QSO-WPX QSO-STATE QSO-COUNTY QSO-IOTA QSO-GRID QSO-TEN-TEN QSO-QSLS QSO-QSL-SENT QSO-QSL-VIA QSO-SAT QSO-OPRCALL QSO-QSLRDATE QSO-POWER QSO-LOTWREC QSO-ENDTIME QSO-SATMODE"),
            "INSERT INTO [QSO-TAB] ([QSO-NUMBER], [QSO-DATE], [QSO-TIME], [QSO-CALL], [QSO-MODE], [QSO-FREQ], [QSO-CQ-ZONE]) VALUES (1, '20210307', '1432', 'K1ABC', 'SSB', '14.250', '5')",
            "INSERT INTO [QSO-TAB] ([QSO-NUMBER], [QSO-DATE], [QSO-TIME], [QSO-CALL], [QSO-MODE], [QSO-FREQ]) VALUES (2, '20201231', '2359', 'DL1XYZ', 'CW', '7.010')",
            "INSERT INTO [QSO-TAB] ([QSO-NUMBER], [QSO-DATE], [QSO-TIME], [QSO-CALL], [QSO-MODE], [QSO-FREQ]) VALUES (3, '20190102', '0905', 'JA1AAA', 'FT8', '21.074')")
        Ui.StartWithLog("DXBase")
        Ui.OpenLog(db)
        ' DXBase times stay four digits, 1432 rather than 143200. Bands come from QSO-FREQ, and
        ' with no country column the countries are empty.
        Loaded("DL1XYZ|20201231|2359|40M|CW|", "JA1AAA|20190102|0905|15M|FT8|", "K1ABC|20210307|1432|20M|SSB|")
    End Sub

    <Fact>
    Public Sub SwisslogLoadsLogbookJoinedToItsLookupTables()
        ' LOGBOOK holds ids only. MODES and BANDS turn L_MODEID and L_BANDID into names, and
        ' L_QTHID reaches PQTH, whose P_DXCC abbreviation DXCC_Tab turns into a code named by the
        ' WriteCountries list. For K1ABC that runs 1 to SSB, 1 to 20m, and 1 to K to 291 to USA.
        Dim db As String = NewDb("swisslog.mdb",
            Table("LOGBOOK", "L_MODEID:INTEGER L_BANDID:INTEGER L_QTHID:INTEGER L_MyQTHID:INTEGER L_CALL L_QSL_MGR L_DATE L_TIME L_OPERATOR L_RSTS L_RSTR L_QSL_RECEIVED L_QSL_SEND L_DISTANZ L_AZIMUTH L_NOTE L_SAT_MODE L_SAT_NAME L_QSL_Send_date L_QSL_RECEIVED_date L_LOTW_Send_date L_LOTW_RECEIVED L_LOTW_RECEIVED_date L_eQSL_Send_date L_eQSL_RECEIVED L_eQSL_RECEIVED_date L_CLUBLOG_QSO_UPLOAD_DATE L_CLUBLOG_QSO_UPLOAD_STATUS L_SFI L_HRDLOG_QSO_UPLOAD_DATE L_HRDLOG_QSO_UPLOAD_STATUS L_QRZCOM_QSO_UPLOAD_DATE L_QRZCOM_QSO_UPLOAD_STATUS L_LOTW_SENT L_eQSL_SENT L_QRG"),
            Table("MODES", "MODEID:INTEGER MODE"), Table("BANDS", "BANDID:INTEGER BAND"), Table("DXCC_Tab", "DXCC_ABBR DXCC_CODE"),
            Table("PQTH", "P_QTHID:INTEGER P_DXCC P_REGION P_SUB_REGION P_CONTINENT P_WPX P_WAZ P_ITU P_LATITUDE P_LONGITUDE P_QTHLOCATOR"),
            Table("MYQTH", "MY_QTHID:INTEGER MY_OPERATOR MY_LATITUDE MY_LONGITUDE MY_QTHLOCATOR"),
            "INSERT INTO MODES VALUES (1, 'SSB'), (2, 'CW'), (3, 'FT8')",
            "INSERT INTO BANDS VALUES (1, '20m'), (2, '40m'), (3, '15m')",
            "INSERT INTO DXCC_Tab VALUES ('K', '291'), ('DL', '230'), ('JA', '339')",
            "INSERT INTO PQTH (P_QTHID, P_DXCC, P_WAZ) VALUES (1, 'K', '5'), (2, 'DL', '14'), (3, 'JA', '25')",
            "INSERT INTO MYQTH (MY_QTHID, MY_OPERATOR) VALUES (1, 'HB9XYZ')",
            "INSERT INTO LOGBOOK (L_MODEID, L_BANDID, L_QTHID, L_MyQTHID, L_CALL, L_DATE, L_TIME, L_QRG, L_QSL_Send_date) VALUES (1, 1, 1, 1, 'K1ABC', '2021-03-07', '14:32', '14.250', '2021-03-10')",
            "INSERT INTO LOGBOOK (L_MODEID, L_BANDID, L_QTHID, L_MyQTHID, L_CALL, L_DATE, L_TIME, L_QRG) VALUES (2, 2, 2, 1, 'DL1XYZ', '2020-12-31', '23:59', '7.010')",
            "INSERT INTO LOGBOOK (L_MODEID, L_BANDID, L_QTHID, L_MyQTHID, L_CALL, L_DATE, L_TIME) VALUES (3, 3, 3, 1, 'JA1AAA', '2019-01-02', '09:05')")
        Ui.StartWithLog("Swisslog")
        Ui.WriteCountries()
        Ui.OpenLog(db)
        ' BANDS stores 20m, 40m and 15m, yet the loaded bands are upper case.
        Loaded("DL1XYZ|20201231|235900|40M|CW|Germany", "JA1AAA|20190102|090500|15M|FT8|Japan", "K1ABC|20210307|143200|20M|SSB|USA")
    End Sub

    <Fact>
    Public Sub CQLogLoadsTheFoxProTableCqLogFromTheSetFolder()
        ' The DBF sits in its own cqlog folder, which the CQLog Path setting names.
        Directory.CreateDirectory(Path.Combine(Folder, "cqlog"))
        Dim dbf As String = Path.Combine(Folder, "cqlog", "cq_log.dbf")
        ' Each row fills only its leading fields (K1ABC eight, JA1AAA four) and leaves the rest
        ' blank. There is no country field, so countries load empty.
        WriteDbf(dbf, "DATE_TIME:T:8 CALLSIGN:C:12 MODE:C:8 BAND:C:6 FREQUENCY:N:10 TIME_OFF:C:5 CQZONE:N:2 QSLSDATE:D:8 CNAME:C:20 QTH:C:20 RST_SENT:C:3 RST_RCVD:C:3 QSL_SENT:C:1 QSLSENTVIA:C:1 QSL_RCVD:C:1 QSLRDATE:D:8 QSLRCVDVIA:C:1 EQSL_SENT:C:1 EQSL_RCVD:C:1 LOTW_SENT:C:1 LOTW_RCVD:C:1 DXCC:C:4 ITUZONE:N:2 IOTA:C:6 GRIDSQUARE:C:6 NOTES:C:40 OPERATOR:C:12",
                 {"2021-03-07 14:32", "K1ABC", "SSB", "20M", "14.25", "14:40", "5", "20210310"},
                 {"2020-12-31 23:59", "DL1XYZ", "CW", "40M", "7.01", "00:05"},
                 {"2019-01-02 11:02", "JA1AAA", "FT8", "15M"})
        Ui.StartWithLog("CQLog", "CQLog Path", Path.GetDirectoryName(dbf))
        Ui.OpenLog(dbf)
        Loaded("DL1XYZ|20201231|235900|40M|CW|", "JA1AAA|20190102|110200|15M|FT8|", "K1ABC|20210307|143200|20M|SSB|")
        ' Loading leaves no frmLoadDatabase among the application's open forms.
        Assert.DoesNotContain("frmLoadDatabase", Ui.RunGet(Function() Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name).ToArray()))
    End Sub

    ''' <summary>The database last chosen loads at start; File > Open lists LogbookDatabases.xml's databases and loads the one picked, each through its ODBC data source.</summary>
    <Fact>
    Public Sub HamRadioDeluxeLoadsTheDatabaseChosenInTheListThroughItsDataSource()
        ' One CREATE statement builds both databases, so Home and Portable share a schema. The =0
        ' columns read as 0 where a row skips them.
        Dim hrd As String = Table("table_hrd_contacts_v01", "COL_PRIMARY_KEY:INTEGER COL_CALL COL_TIME_ON:DATETIME COL_TIME_OFF:DATETIME COL_BAND COL_MODE COL_COUNTRY COL_FREQ=0 COL_CQZ=0 COL_ITUZ=0 COL_DXCC COL_ADDRESS COL_AGE=0 COL_A_INDEX=0 COL_ANT_AZ=0 COL_ANT_EL=0 COL_ANT_PATH COL_ARRL_SECT COL_BAND_RX COL_CHECK COL_CLASS COL_CNTY COL_COMMENT COL_CONT COL_CONTACTED_OP COL_CONTEST_ID COL_DISTANCE=0 COL_EMAIL COL_EQ_CALL COL_EQSL_QSLRDATE:DATETIME COL_EQSL_QSLSDATE:DATETIME COL_EQSL_QSL_RCVD COL_EQSL_QSL_SENT COL_EQSL_STATUS COL_FORCE_INIT:INTEGER COL_FREQ_RX=0 COL_GRIDSQUARE COL_HEADING=0 COL_IOTA COL_K_INDEX=0 COL_LAT COL_LON COL_LOTW_QSLRDATE:DATETIME COL_LOTW_QSLSDATE:DATETIME COL_LOTW_QSL_RCVD COL_LOTW_QSL_SENT COL_LOTW_STATUS COL_MAX_BURSTS=0 COL_MS_SHOWER COL_MY_CITY COL_MY_CNTY COL_MY_COUNTRY COL_MY_CQ_ZONE=0 COL_MY_GRIDSQUARE COL_MY_IOTA COL_MY_ITU_ZONE=0 COL_MY_LAT COL_MY_LON COL_MY_NAME COL_MY_POSTAL_CODE COL_MY_RIG COL_MY_SIG COL_MY_SIG_INFO COL_MY_STATE COL_MY_STREET COL_NAME COL_NOTES COL_NR_BURSTS=0 COL_NR_PINGS=0 COL_OPERATOR COL_OWNER_CALLSIGN COL_PFX COL_PRECEDENCE COL_PROP_MODE COL_PUBLIC_KEY COL_QSLMSG COL_QSLRDATE:DATETIME COL_QSLSDATE:DATETIME COL_QSL_RCVD COL_QSL_RCVD_VIA COL_QSL_SENT COL_QSL_SENT_VIA COL_QSL_VIA COL_QSO_COMPLETE COL_QSO_RANDOM COL_QTH COL_RIG COL_RST_RCVD COL_RST_SENT COL_RX_PWR=0 COL_SAT_MODE COL_SAT_NAME COL_SFI=0 COL_SIG COL_SIG_INFO COL_SRX=0 COL_SRX_STRING COL_STATE COL_STATION_CALLSIGN COL_STX=0 COL_STX_STRING COL_SWL=0 COL_TEN_TEN=0 COL_TX_PWR=0 COL_WEB COL_USER_DEFINED_0 COL_USER_DEFINED_1 COL_USER_DEFINED_2 COL_USER_DEFINED_3 COL_USER_DEFINED_4 COL_USER_DEFINED_5 COL_USER_DEFINED_6 COL_USER_DEFINED_7 COL_USER_DEFINED_8 COL_USER_DEFINED_9")
        Dim home As String = NewDb("hrd-home.db", hrd,
            "INSERT INTO table_hrd_contacts_v01 (COL_PRIMARY_KEY, COL_CALL, COL_TIME_ON, COL_TIME_OFF, COL_BAND, COL_MODE, COL_COUNTRY, COL_FREQ) VALUES (1, 'K1ABC', '2021-03-07 14:32:00', '2021-03-07 14:40:00', '20m', 'SSB', 'United States', 14250000)")
        ' Portable holds two contacts. JA1AAA has no end time, frequency or country.
        Dim portable As String = NewDb("hrd-portable.db", hrd,
            "INSERT INTO table_hrd_contacts_v01 (COL_PRIMARY_KEY, COL_CALL, COL_TIME_ON, COL_TIME_OFF, COL_BAND, COL_MODE, COL_COUNTRY, COL_FREQ, COL_CQZ, COL_QSLSDATE, COL_QSL_SENT) VALUES (1, 'DL1XYZ', '2020-12-31 23:59:00', '2021-01-01 00:05:00', '40m', 'CW', 'Germany', 7010000, 14, '2021-01-10 00:00:00', 'Y')",
            "INSERT INTO table_hrd_contacts_v01 (COL_PRIMARY_KEY, COL_CALL, COL_TIME_ON, COL_BAND, COL_MODE) VALUES (2, 'JA1AAA', '2019-01-02 09:05:00', '15m', 'FT8')")
        ' Looks for the SQLite ODBC driver in each multiarch directory under /usr/lib. First
        ' throws when none exists, so the driver must be installed for this test.
        Dim driver As String = Directory.GetDirectories("/usr/lib", "*-linux-gnu").Select(Function(d) Path.Combine(d, "odbc", "libsqlite3odbc.so")).First(AddressOf File.Exists)
        ' unixODBC reads the user's data sources from $ODBCINI (else the passwd home's .odbc.ini).
        Environment.SetEnvironmentVariable("ODBCINI", Path.Combine(Folder, "odbc.ini"))
        ' Two data sources each point the driver at one of the files made above, and their section
        ' names must match the DSN attributes in the XML below.
        File.WriteAllText(Path.Combine(Folder, "odbc.ini"),
                          "[HRD Home]" & vbLf & "Driver=" & driver & vbLf & "Database=" & home & vbLf &
                          "[HRD Portable]" & vbLf & "Driver=" & driver & vbLf & "Database=" & portable & vbLf)
        ' The list that File > Open shows comes from this XML under the application-data folder.
        ' Title is the text listed, and DSN is the data source opened.
        Dim xml As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Simon Brown, HB9DRV", "HRD Logbook", "LogbookDatabases.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(xml))
        File.WriteAllText(xml, "<HRD><Database Title=""Home"" DSN=""HRD Home"" Username="""" Password=""""/><Database Title=""Portable"" DSN=""HRD Portable"" Username="""" Password=""""/></HRD>")
        ' lastHamRadioDeluxe names the title Home, so the start-up sync loads that database
        ' through HRD Home before any menu click.
        Ui.StartWithLog("Ham Radio Deluxe", "lastHamRadioDeluxe", "Home")
        Loaded("K1ABC|20210307|143200|20m|SSB|United States")
        Dim listed As String() = Nothing
        Ui.Run(Sub()
                   ' The handler is registered before the menu click in the same UI call, so it
                   ' runs when frmDatabase appears. It records the listed titles, picks index 1
                   ' (Portable) and confirms.
                   Ui.WhenShown(Function() Award_Tracker.My.MyProject.Forms.frmDatabase,
                                Sub(db)
                                    listed = db.lstDatabase.Items.Cast(Of String)().ToArray()
                                    db.lstDatabase.SelectedIndex = 1
                                    db.btnSelectDb.PerformClick()
                                End Sub)
                   Award_Tracker.My.MyProject.Forms.frmMain.OpenToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal({"Home", "Portable"}, listed)
        ' Only Portable's two contacts remain, so opening another database replaces the Home
        ' contact instead of adding to it.
        Loaded("DL1XYZ|20201231|235900|40m|CW|Germany", "JA1AAA|20190102|090500|15m|FT8|")
        Assert.Equal("Portable", Ui.Setting("lastHamRadioDeluxe"))
        ' A contact with no end time takes its start time there.
        Assert.Equal({"090500"}, Ui.Contacts("COL_TIME_OFF", "JA1AAA"))
        Assert.Empty(Ui.Messages)
    End Sub

    ' ---- helpers ----

    Private Shared ReadOnly Folder As String = Ui.NewFolder()

    ''' <summary>A new SQLite file (what an Access file is on these machines) made by the given statements.</summary>
    Private Shared Function NewDb(name As String, ParamArray sql As String()) As String
        ' Deleting an old file first means the statements always build the database from empty,
        ' even when a name is reused.
        Dim f As String = Path.Combine(Folder, name)
        If File.Exists(f) Then File.Delete(f)
        Using conn As New SQLiteConnection("Data Source=" & f)
            conn.Open()
            ' Statements run in the given order on one connection, so each CREATE must come before
            ' the INSERTs into its table. A failing statement throws and leaves the file partly
            ' built.
            For Each s As String In sql
                Using cmd As New SQLiteCommand(s, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return f
    End Function

    ''' <summary>CREATE TABLE whose columns are empty text unless a row fills them; "name=0" defaults to 0, "name:TYPE" has a type and no default.</summary>
    Private Shared Function Table(name As String, columns As String) As String
        Dim defs As New List(Of String)
        For Each c As String In columns.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' "=" is tested before ":", so a column written as X:INTEGER=0 would take the whole
            ' X:INTEGER as its name.
            If c.Contains("=") Then
                ' AntAz=0 becomes [AntAz] DEFAULT 0.
                defs.Add("[" & c.Split("="c)(0) & "] DEFAULT " & c.Split("="c)(1))
            ElseIf c.Contains(":") Then
                ' QsoId:INTEGER becomes [QsoId] INTEGER with no default, so an omitted value reads
                ' as NULL.
                defs.Add("[" & c.Split(":"c)(0) & "] " & c.Split(":"c)(1))
            Else
                ' A bare name gets DEFAULT '', so columns a row leaves out read as empty text
                ' rather than NULL. That is how the last QSO of each log gets its empty optional
                ' columns.
                defs.Add("[" & c & "] DEFAULT ''")
            End If
        Next
        ' Brackets around the table and each column let hyphenated names such as QSO-TAB and
        ' QSO-NUMBER be used as they are.
        Return "CREATE TABLE [" & name & "] (" & String.Join(", ", defs) & ")"
    End Function

    ''' <summary>A Visual FoxPro table: fields "NAME:TYPE:LENGTH"; each row gives the first fields' values (T as yyyy-MM-dd HH:mm, D as yyyyMMdd), the others stay empty.</summary>
    Private Shared Sub WriteDbf(file As String, fields As String, ParamArray rows As String()())
        ' Each field splits into a name, a type letter and a length, e.g. FREQUENCY, N and 10.
        Dim defs As String()() = fields.Split(" "c).Select(Function(f) f.Split(":"c)).ToArray()
        Using w As New BinaryWriter(IO.File.Create(file))
            ' The header starts with four fixed bytes, the row count as a 4-byte integer, the
            ' header and record lengths as 2-byte integers, and 20 zero bytes. For cq_log's 27
            ' fields the header is 32 + 32×27 + 1 + 263 = 1160 bytes and each record is 1 + 191 =
            ' 192, the 1 being the flag byte each row opens with.
            w.Write(New Byte() {&H30, 121, 3, 7}) : w.Write(rows.Length) : w.Write(CShort(32 + 32 * defs.Length + 1 + 263)) : w.Write(CShort(1 + defs.Sum(Function(d) CInt(d(2))))) : w.Write(New Byte(19) {})
            For Each d As String() In defs
                ' Each descriptor is 32 bytes: the name padded with zero bytes to 11, the type
                ' letter, 4 zero bytes, the length byte and 15 zero bytes. A name over 11
                ' characters would shift every later byte.
                w.Write(Encoding.ASCII.GetBytes(d(0).PadRight(11, ChrW(0)) & d(1))) : w.Write(New Byte(3) {}) : w.Write(CByte(d(2))) : w.Write(New Byte(14) {})
            Next
            ' One byte closes the descriptor list and 263 zero bytes follow, the 1 + 263 counted
            ' in the header length.
            w.Write(CByte(&HD)) : w.Write(New Byte(262) {})
            For Each row As String() In rows
                w.Write(CByte(AscW(" "c)))
                For i As Integer = 0 To defs.Length - 1
                    ' Fields past the row's values get empty strings, so short rows still fill
                    ' every field to its width.
                    Dim v As String = If(i < row.Length, row(i), "")
                    ' A T value becomes two 4-byte integers: the days since 2000-01-01 plus
                    ' 2451545, then the milliseconds since midnight. 2021-03-07 14:32 gives 7736 +
                    ' 2451545 = 2459281 and 872 × 60000 = 52320000. An empty T value falls to the
                    ' padded branch as 8 spaces.
                    If defs(i)(1) = "T" AndAlso v <> "" Then
                        Dim t As DateTime = DateTime.Parse(v, Globalization.CultureInfo.InvariantCulture)
                        w.Write((t.Date - New DateTime(2000, 1, 1)).Days + 2451545) : w.Write(CInt(t.TimeOfDay.TotalMilliseconds))
                    Else
                        ' N values are right-aligned in their width and the rest left-aligned, so
                        ' 14.25 in a 10-wide field becomes five spaces, then 14.25. A value longer
                        ' than its width is written whole, so values must fit or later fields
                        ' shift.
                        w.Write(Encoding.ASCII.GetBytes(If(defs(i)(1) = "N", v.PadLeft(CInt(defs(i)(2))), v.PadRight(CInt(defs(i)(2))))))
                    End If
                Next
            Next
            ' One final byte follows the last row.
            w.Write(CByte(&H1A))
        End Using
    End Sub

    ''' <summary>contacts holds exactly these rows (call|date|time|band|mode|country, by call) and no message was shown.</summary>
    Private Shared Sub Loaded(ParamArray expected As String())
        ' Ui.Contacts joins each row's columns with |, so a blank country leaves the row ending in
        ' |. The expected rows are given sorted by call.
        Assert.Equal(expected, Ui.Contacts("COL_CALL, COL_QSO_DATE, COL_TIME_ON, COL_BAND, COL_MODE, COL_COUNTRY"))
        Assert.Empty(Ui.Messages)
    End Sub
End Class
