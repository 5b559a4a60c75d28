Option Compare Text

Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Partial Module modMain

#Region "Load Data For Edi Form"

    ''' <summary>
    ''' Function to build ADIF record
    ''' </summary>
    ''' <param name="recid">ADIF record number</param>
    ''' <returns>String</returns>
    Public Function loadADIFData(recid As String)
        ' Builds one ADIF record for the contact whose primary key equals recid. Each non-empty
        ' column becomes a <name:length>value field, written in a fixed order, and the record ends
        ' with <eor>. With no As clause the function is typed Object. It returns a String, or
        ' Nothing when no row matches.
        writeDebug("modMain : loadADIFData -> Started", True)

        ' Starts as Nothing rather than "", so a missing row returns Nothing. The first & treats
        ' Nothing as an empty string, so the call field still starts the text cleanly.
        Dim sADIF As String = Nothing

        ' SELECT * means every COL_ name read below must exist in contacts. A missing one raises
        ' IndexOutOfRangeException at that field, and the Catch turns it into a message box and a
        ' partial result.
        Dim sSQL As String = "SELECT * FROM contacts WHERE COL_PRIMARY_KEY = ?"
        writeDebug("modMain : loadADIFData : SQL -> " & sSQL, True)
        ' Runs on the shared odbcConn, which must already be open. A closed connection makes
        ' ExecuteReader throw inside the Try, so the error is shown and Nothing is returned.
        Dim oCmd As New OdbcCommand(sSQL, odbcConn)
        ' ODBC binds ? placeholders by position, not by name. The "@recid" label therefore plays
        ' no part in binding, and this must stay the only parameter added for the single ?.
        oCmd.Parameters.AddWithValue("@recid", recid)
        ' Declared outside the Try so the Finally block can see it and close it on every path.
        Dim ord As OdbcDataReader = Nothing

        Try
            ' The reader holds the connection until it is closed, which is why both the success
            ' path and the Finally close it.
            ord = oCmd.ExecuteReader()
            ' Only the first row is read, and any further rows with the same key are ignored. Exit
            ' Try still runs the Finally, and the function then returns the untouched Nothing.
            If Not ord.Read() Then
                writeDebug("modMain : loadADIFData : No record found for id -> " & recid, True)
                Exit Try
            End If

            ' The call field is written first and unconditionally, while every other field is
            ' skipped when its text is empty. A stored call five characters long gives "<call:5>"
            ' followed by those five characters. An empty or null call yields "<call:0>".
            sADIF = sADIF & "<call:" & ord("COL_CALL").ToString().Length & ">" & ord("COL_CALL").ToString()
            ' Pattern for each line below: DBNull.ToString returns an empty string, so null
            ' columns fail the Length > 0 test and their tag is left out. The length in the tag is
            ' the character count of the same ToString text that is then appended.
            If ord("COL_ADDRESS").ToString().Length > 0 Then sADIF = sADIF & "<address:" & ord("COL_ADDRESS").ToString().Length & ">" & ord("COL_ADDRESS").ToString()
            If ord("COL_AGE").ToString().Length > 0 Then sADIF = sADIF & "<age:" & ord("COL_AGE").ToString().Length & ">" & ord("COL_AGE").ToString()
            If ord("COL_A_INDEX").ToString().Length > 0 Then sADIF = sADIF & "<a_index:" & ord("COL_A_INDEX").ToString().Length & ">" & ord("COL_A_INDEX").ToString()
            If ord("COL_ANT_AZ").ToString().Length > 0 Then sADIF = sADIF & "<ant_az:" & ord("COL_ANT_AZ").ToString().Length & ">" & ord("COL_ANT_AZ").ToString()
            If ord("COL_ANT_EL").ToString().Length > 0 Then sADIF = sADIF & "<ant_el:" & ord("COL_ANT_EL").ToString().Length & ">" & ord("COL_ANT_EL").ToString()
            If ord("COL_ANT_PATH").ToString().Length > 0 Then sADIF = sADIF & "<ant_path:" & ord("COL_ANT_PATH").ToString().Length & ">" & ord("COL_ANT_PATH").ToString()
            If ord("COL_ARRL_SECT").ToString().Length > 0 Then sADIF = sADIF & "<arrl_sect:" & ord("COL_ARRL_SECT").ToString().Length & ">" & ord("COL_ARRL_SECT").ToString()
            ' Band text goes out exactly as stored, so "20M" becomes "<band:3>20M". No field here
            ' gets a case change or any validation.
            If ord("COL_BAND").ToString().Length > 0 Then sADIF = sADIF & "<band:" & ord("COL_BAND").ToString().Length & ">" & ord("COL_BAND").ToString()
            If ord("COL_BAND_RX").ToString().Length > 0 Then sADIF = sADIF & "<band_rx:" & ord("COL_BAND_RX").ToString().Length & ">" & ord("COL_BAND_RX").ToString()
            If ord("COL_CHECK").ToString().Length > 0 Then sADIF = sADIF & "<check:" & ord("COL_CHECK").ToString().Length & ">" & ord("COL_CHECK").ToString()
            If ord("COL_CLASS").ToString().Length > 0 Then sADIF = sADIF & "<class:" & ord("COL_CLASS").ToString().Length & ">" & ord("COL_CLASS").ToString()
            If ord("COL_CNTY").ToString().Length > 0 Then sADIF = sADIF & "<cnty:" & ord("COL_CNTY").ToString().Length & ">" & ord("COL_CNTY").ToString()
            ' Free-text fields such as comment and address may contain "<" or line breaks. ADIF
            ' readers find the end of a value from the length prefix, not from a delimiter, so the
            ' text is appended unescaped.
            If ord("COL_COMMENT").ToString().Length > 0 Then sADIF = sADIF & "<comment:" & ord("COL_COMMENT").ToString().Length & ">" & ord("COL_COMMENT").ToString()
            If ord("COL_CONT").ToString().Length > 0 Then sADIF = sADIF & "<cont:" & ord("COL_CONT").ToString().Length & ">" & ord("COL_CONT").ToString()
            If ord("COL_CONTACTED_OP").ToString().Length > 0 Then sADIF = sADIF & "<contacted_op:" & ord("COL_CONTACTED_OP").ToString().Length & ">" & ord("COL_CONTACTED_OP").ToString()
            If ord("COL_CONTEST_ID").ToString().Length > 0 Then sADIF = sADIF & "<contest_id:" & ord("COL_CONTEST_ID").ToString().Length & ">" & ord("COL_CONTEST_ID").ToString()
            If ord("COL_COUNTRY").ToString().Length > 0 Then sADIF = sADIF & "<country:" & ord("COL_COUNTRY").ToString().Length & ">" & ord("COL_COUNTRY").ToString()
            If ord("COL_CQZ").ToString().Length > 0 Then sADIF = sADIF & "<cqz:" & ord("COL_CQZ").ToString().Length & ">" & ord("COL_CQZ").ToString()
            If ord("COL_DISTANCE").ToString().Length > 0 Then sADIF = sADIF & "<distance:" & ord("COL_DISTANCE").ToString().Length & ">" & ord("COL_DISTANCE").ToString()
            If ord("COL_DXCC").ToString().Length > 0 Then sADIF = sADIF & "<dxcc:" & ord("COL_DXCC").ToString().Length & ">" & ord("COL_DXCC").ToString()
            If ord("COL_EMAIL").ToString().Length > 0 Then sADIF = sADIF & "<email:" & ord("COL_EMAIL").ToString().Length & ">" & ord("COL_EMAIL").ToString()
            If ord("COL_EQ_CALL").ToString().Length > 0 Then sADIF = sADIF & "<eq_call:" & ord("COL_EQ_CALL").ToString().Length & ">" & ord("COL_EQ_CALL").ToString()
            ' Each status/date pair works the same way. The status field is written whenever it is
            ' non-empty, and its date field follows only when the status is "Y" and the date
            ' column is non-empty. A status of "N" gets the status field but no date.
            If ord("COL_EQSL_QSL_RCVD").ToString().Length > 0 Then
                sADIF = sADIF & "<eqsl_qsl_rcvd:" & ord("COL_EQSL_QSL_RCVD").ToString().Length & ">" & ord("COL_EQSL_QSL_RCVD").ToString()
                ' And does not short-circuit, so the date column is read even when the status is
                ' not "Y".
                If ord("COL_EQSL_QSL_RCVD").ToString().ToUpper() = "Y" And ord("COL_EQSL_QSLRDATE").ToString().Length > 0 Then
                    ' The column object is converted to Date without Option Strict. A value that
                    ' is not a date raises InvalidCastException, which the Catch below handles,
                    ' and the record stops at this field.
                    Dim dt As Date = ord("COL_EQSL_QSLRDATE")
                    ' yyyyMMdd always yields eight digits, so the length in this tag is always 8,
                    ' whatever the date.
                    sADIF = sADIF & "<eqsl_qslrdate:" & dt.ToString("yyyyMMdd").Length & ">" & dt.ToString("yyyyMMdd")
                End If
            End If
            If ord("COL_EQSL_QSL_SENT").ToString().Length > 0 Then
                sADIF = sADIF & "<eqsl_qsl_sent:" & ord("COL_EQSL_QSL_SENT").ToString().Length & ">" & ord("COL_EQSL_QSL_SENT").ToString()
                If ord("COL_EQSL_QSL_SENT").ToString().ToUpper() = "Y" And ord("COL_EQSL_QSLSDATE").ToString().Length > 0 Then
                    Dim dt As Date = ord("COL_EQSL_QSLSDATE")
                    sADIF = sADIF & "<eqsl_qslsdate:" & dt.ToString("yyyyMMdd").Length & ">" & dt.ToString("yyyyMMdd")
                End If
            End If
            ' eqsl_status is independent of the received/sent pairs around it and is written
            ' whenever it is non-empty.
            If ord("COL_EQSL_STATUS").ToString().Length > 0 Then sADIF = sADIF & "<eqsl_status:" & ord("COL_EQSL_STATUS").ToString().Length & ">" & ord("COL_EQSL_STATUS").ToString()
            If ord("COL_FISTS").ToString().Length > 0 Then sADIF = sADIF & "<fists:" & ord("COL_FISTS").ToString().Length & ">" & ord("COL_FISTS").ToString()
            If ord("COL_FISTS_CC").ToString().Length > 0 Then sADIF = sADIF & "<fists_cc:" & ord("COL_FISTS_CC").ToString().Length & ">" & ord("COL_FISTS_CC").ToString()
            If ord("COL_FORCE_INIT").ToString().Length > 0 Then sADIF = sADIF & "<force_init:" & ord("COL_FORCE_INIT").ToString().Length & ">" & ord("COL_FORCE_INIT").ToString()
            ' If these columns are numeric, ToString formats them with the current culture, so the
            ' decimal separator written for freq or distance depends on the machine's regional
            ' settings.
            If ord("COL_FREQ").ToString().Length > 0 Then sADIF = sADIF & "<freq:" & ord("COL_FREQ").ToString().Length & ">" & ord("COL_FREQ").ToString()
            If ord("COL_FREQ_RX").ToString().Length > 0 Then sADIF = sADIF & "<freq_rx:" & ord("COL_FREQ_RX").ToString().Length & ">" & ord("COL_FREQ_RX").ToString()
            If ord("COL_GRIDSQUARE").ToString().Length > 0 Then sADIF = sADIF & "<gridsquare:" & ord("COL_GRIDSQUARE").ToString().Length & ">" & ord("COL_GRIDSQUARE").ToString()
            If ord("COL_HEADING").ToString().Length > 0 Then sADIF = sADIF & "<heading:" & ord("COL_HEADING").ToString().Length & ">" & ord("COL_HEADING").ToString()
            If ord("COL_IOTA").ToString().Length > 0 Then sADIF = sADIF & "<iota:" & ord("COL_IOTA").ToString().Length & ">" & ord("COL_IOTA").ToString()
            If ord("COL_ITUZ").ToString().Length > 0 Then sADIF = sADIF & "<ituz:" & ord("COL_ITUZ").ToString().Length & ">" & ord("COL_ITUZ").ToString()
            If ord("COL_K_INDEX").ToString().Length > 0 Then sADIF = sADIF & "<k_index:" & ord("COL_K_INDEX").ToString().Length & ">" & ord("COL_K_INDEX").ToString()
            If ord("COL_LAT").ToString().Length > 0 Then sADIF = sADIF & "<lat:" & ord("COL_LAT").ToString().Length & ">" & ord("COL_LAT").ToString()
            If ord("COL_LON").ToString().Length > 0 Then sADIF = sADIF & "<lon:" & ord("COL_LON").ToString().Length & ">" & ord("COL_LON").ToString()
            ' The lotw_ status and date pairs follow the same rule as the eqsl_ pairs above, each
            ' reading its own date column.
            If ord("COL_LOTW_QSL_RCVD").ToString().Length > 0 Then
                sADIF = sADIF & "<lotw_qsl_rcvd:" & ord("COL_LOTW_QSL_RCVD").ToString().Length & ">" & ord("COL_LOTW_QSL_RCVD").ToString()
                If ord("COL_LOTW_QSL_RCVD").ToString().ToUpper() = "Y" And ord("COL_LOTW_QSLRDATE").ToString().Length > 0 Then
                    Dim dt As Date = ord("COL_LOTW_QSLRDATE")
                    sADIF = sADIF & "<lotw_qslrdate:" & dt.ToString("yyyyMMdd").Length & ">" & dt.ToString("yyyyMMdd")
                End If
            End If
            If ord("COL_LOTW_QSL_SENT").ToString().Length > 0 Then
                sADIF = sADIF & "<lotw_qsl_sent:" & ord("COL_LOTW_QSL_SENT").ToString().Length & ">" & ord("COL_LOTW_QSL_SENT").ToString()
                If ord("COL_LOTW_QSL_SENT").ToString().ToUpper() = "Y" And ord("COL_LOTW_QSLSDATE").ToString().Length > 0 Then
                    Dim dt As Date = ord("COL_LOTW_QSLSDATE")
                    sADIF = sADIF & "<lotw_qslsdate:" & dt.ToString("yyyyMMdd").Length & ">" & dt.ToString("yyyyMMdd")
                End If
            End If
            If ord("COL_LOTW_STATUS").ToString().Length > 0 Then sADIF = sADIF & "<lotw_status:" & ord("COL_LOTW_STATUS").ToString().Length & ">" & ord("COL_LOTW_STATUS").ToString()
            If ord("COL_MAX_BURSTS").ToString().Length > 0 Then sADIF = sADIF & "<max_bursts:" & ord("COL_MAX_BURSTS").ToString().Length & ">" & ord("COL_MAX_BURSTS").ToString()
            If ord("COL_MODE").ToString().Length > 0 Then sADIF = sADIF & "<mode:" & ord("COL_MODE").ToString().Length & ">" & ord("COL_MODE").ToString()
            If ord("COL_MS_SHOWER").ToString().Length > 0 Then sADIF = sADIF & "<ms_shower:" & ord("COL_MS_SHOWER").ToString().Length & ">" & ord("COL_MS_SHOWER").ToString()
            If ord("COL_MY_CITY").ToString().Length > 0 Then sADIF = sADIF & "<my_city:" & ord("COL_MY_CITY").ToString().Length & ">" & ord("COL_MY_CITY").ToString()
            If ord("COL_MY_CNTY").ToString().Length > 0 Then sADIF = sADIF & "<my_cnty:" & ord("COL_MY_CNTY").ToString().Length & ">" & ord("COL_MY_CNTY").ToString()
            If ord("COL_MY_COUNTRY").ToString().Length > 0 Then sADIF = sADIF & "<my_country:" & ord("COL_MY_COUNTRY").ToString().Length & ">" & ord("COL_MY_COUNTRY").ToString()
            If ord("COL_MY_CQ_ZONE").ToString().Length > 0 Then sADIF = sADIF & "<my_cq_zone:" & ord("COL_MY_CQ_ZONE").ToString().Length & ">" & ord("COL_MY_CQ_ZONE").ToString()
            If ord("COL_MY_FISTS").ToString().Length > 0 Then sADIF = sADIF & "<my_fists:" & ord("COL_MY_FISTS").ToString().Length & ">" & ord("COL_MY_FISTS").ToString()
            If ord("COL_MY_GRIDSQUARE").ToString().Length > 0 Then sADIF = sADIF & "<my_gridsquare:" & ord("COL_MY_GRIDSQUARE").ToString().Length & ">" & ord("COL_MY_GRIDSQUARE").ToString()
            If ord("COL_MY_IOTA").ToString().Length > 0 Then sADIF = sADIF & "<my_iota:" & ord("COL_MY_IOTA").ToString().Length & ">" & ord("COL_MY_IOTA").ToString()
            If ord("COL_MY_ITU_ZONE").ToString().Length > 0 Then sADIF = sADIF & "<my_itu_zone:" & ord("COL_MY_ITU_ZONE").ToString().Length & ">" & ord("COL_MY_ITU_ZONE").ToString()
            If ord("COL_MY_LAT").ToString().Length > 0 Then sADIF = sADIF & "<my_lat:" & ord("COL_MY_LAT").ToString().Length & ">" & ord("COL_MY_LAT").ToString()
            If ord("COL_MY_LON").ToString().Length > 0 Then sADIF = sADIF & "<my_lon:" & ord("COL_MY_LON").ToString().Length & ">" & ord("COL_MY_LON").ToString()
            If ord("COL_MY_NAME").ToString().Length > 0 Then sADIF = sADIF & "<my_name:" & ord("COL_MY_NAME").ToString().Length & ">" & ord("COL_MY_NAME").ToString()
            If ord("COL_MY_POSTAL_CODE").ToString().Length > 0 Then sADIF = sADIF & "<my_postal_code:" & ord("COL_MY_POSTAL_CODE").ToString().Length & ">" & ord("COL_MY_POSTAL_CODE").ToString()
            If ord("COL_MY_RIG").ToString().Length > 0 Then sADIF = sADIF & "<my_rig:" & ord("COL_MY_RIG").ToString().Length & ">" & ord("COL_MY_RIG").ToString()
            If ord("COL_MY_SIG").ToString().Length > 0 Then sADIF = sADIF & "<my_sig:" & ord("COL_MY_SIG").ToString().Length & ">" & ord("COL_MY_SIG").ToString()
            If ord("COL_MY_SIG_INFO").ToString().Length > 0 Then sADIF = sADIF & "<my_sig_info:" & ord("COL_MY_SIG_INFO").ToString().Length & ">" & ord("COL_MY_SIG_INFO").ToString()
            If ord("COL_MY_STATE").ToString().Length > 0 Then sADIF = sADIF & "<my_state:" & ord("COL_MY_STATE").ToString().Length & ">" & ord("COL_MY_STATE").ToString()
            If ord("COL_MY_STREET").ToString().Length > 0 Then sADIF = sADIF & "<my_street:" & ord("COL_MY_STREET").ToString().Length & ">" & ord("COL_MY_STREET").ToString()
            ' name, address, email and notes go into the record exactly as stored, with no
            ' trimming, so leading or trailing spaces count toward the length in the tag.
            If ord("COL_NAME").ToString().Length > 0 Then sADIF = sADIF & "<name:" & ord("COL_NAME").ToString().Length & ">" & ord("COL_NAME").ToString()
            If ord("COL_NOTES").ToString().Length > 0 Then sADIF = sADIF & "<notes:" & ord("COL_NOTES").ToString().Length & ">" & ord("COL_NOTES").ToString()
            If ord("COL_NR_BURSTS").ToString().Length > 0 Then sADIF = sADIF & "<nr_bursts:" & ord("COL_NR_BURSTS").ToString().Length & ">" & ord("COL_NR_BURSTS").ToString()
            If ord("COL_NR_PINGS").ToString().Length > 0 Then sADIF = sADIF & "<nr_pings:" & ord("COL_NR_PINGS").ToString().Length & ">" & ord("COL_NR_PINGS").ToString()
            If ord("COL_OPERATOR").ToString().Length > 0 Then sADIF = sADIF & "<operator:" & ord("COL_OPERATOR").ToString().Length & ">" & ord("COL_OPERATOR").ToString()
            If ord("COL_OWNER_CALLSIGN").ToString().Length > 0 Then sADIF = sADIF & "<owner_callsign:" & ord("COL_OWNER_CALLSIGN").ToString().Length & ">" & ord("COL_OWNER_CALLSIGN").ToString()
            If ord("COL_PFX").ToString().Length > 0 Then sADIF = sADIF & "<pfx:" & ord("COL_PFX").ToString().Length & ">" & ord("COL_PFX").ToString()
            If ord("COL_PRECEDENCE").ToString().Length > 0 Then sADIF = sADIF & "<precedence:" & ord("COL_PRECEDENCE").ToString().Length & ">" & ord("COL_PRECEDENCE").ToString()
            If ord("COL_PROP_MODE").ToString().Length > 0 Then sADIF = sADIF & "<prop_mode:" & ord("COL_PROP_MODE").ToString().Length & ">" & ord("COL_PROP_MODE").ToString()
            ' Rarely used fields are handled exactly like common ones. Adding a column means
            ' adding a line of this same form where its tag should appear in the output.
            If ord("COL_PUBLIC_KEY").ToString().Length > 0 Then sADIF = sADIF & "<public_key:" & ord("COL_PUBLIC_KEY").ToString().Length & ">" & ord("COL_PUBLIC_KEY").ToString()
            If ord("COL_QSLMSG").ToString().Length > 0 Then sADIF = sADIF & "<qslmsg:" & ord("COL_QSLMSG").ToString().Length & ">" & ord("COL_QSLMSG").ToString()
            ' Paper QSL status uses the same status-then-date rule, with COL_QSLRDATE and
            ' COL_QSLSDATE supplying the dates.
            If ord("COL_QSL_RCVD").ToString().Length > 0 Then
                sADIF = sADIF & "<qsl_rcvd:" & ord("COL_QSL_RCVD").ToString().Length & ">" & ord("COL_QSL_RCVD").ToString()
                If ord("COL_QSL_RCVD").ToString().ToUpper() = "Y" And ord("COL_QSLRDATE").ToString().Length > 0 Then
                    Dim dt As Date = ord("COL_QSLRDATE")
                    sADIF = sADIF & "<qslrdate:" & dt.ToString("yyyyMMdd").Length & ">" & dt.ToString("yyyyMMdd")
                End If
            End If
            If ord("COL_QSL_RCVD_VIA").ToString().Length > 0 Then sADIF = sADIF & "<qsl_rcvd_via:" & ord("COL_QSL_RCVD_VIA").ToString().Length & ">" & ord("COL_QSL_RCVD_VIA").ToString()
            If ord("COL_QSL_SENT").ToString().Length > 0 Then
                sADIF = sADIF & "<qsl_sent:" & ord("COL_QSL_SENT").ToString().Length & ">" & ord("COL_QSL_SENT").ToString()
                If ord("COL_QSL_SENT").ToString().ToUpper() = "Y" And ord("COL_QSLSDATE").ToString().Length > 0 Then
                    Dim dt As Date = ord("COL_QSLSDATE")
                    sADIF = sADIF & "<qslsdate:" & dt.ToString("yyyyMMdd").Length & ">" & dt.ToString("yyyyMMdd")
                End If
            End If
            If ord("COL_QSL_SENT_VIA").ToString().Length > 0 Then sADIF = sADIF & "<qsl_sent_via:" & ord("COL_QSL_SENT_VIA").ToString().Length & ">" & ord("COL_QSL_SENT_VIA").ToString()
            If ord("COL_QSL_VIA").ToString().Length > 0 Then sADIF = sADIF & "<qsl_via:" & ord("COL_QSL_VIA").ToString().Length & ">" & ord("COL_QSL_VIA").ToString()
            If ord("COL_QSO_COMPLETE").ToString().Length > 0 Then sADIF = sADIF & "<qso_complete:" & ord("COL_QSO_COMPLETE").ToString().Length & ">" & ord("COL_QSO_COMPLETE").ToString()
            ' qso_date, like time_on below, is written as the column's own text and not formatted
            ' like the QSL dates. If these columns are date/time typed, their text follows the
            ' current culture's format.
            If ord("COL_QSO_DATE").ToString().Length > 0 Then sADIF = sADIF & "<qso_date:" & ord("COL_QSO_DATE").ToString().Length & ">" & ord("COL_QSO_DATE").ToString()
            If ord("COL_QSO_RANDOM").ToString().Length > 0 Then sADIF = sADIF & "<qso_random:" & ord("COL_QSO_RANDOM").ToString().Length & ">" & ord("COL_QSO_RANDOM").ToString()
            If ord("COL_QTH").ToString().Length > 0 Then sADIF = sADIF & "<qth:" & ord("COL_QTH").ToString().Length & ">" & ord("COL_QTH").ToString()
            If ord("COL_RIG").ToString().Length > 0 Then sADIF = sADIF & "<rig:" & ord("COL_RIG").ToString().Length & ">" & ord("COL_RIG").ToString()
            If ord("COL_RST_RCVD").ToString().Length > 0 Then sADIF = sADIF & "<rst_rcvd:" & ord("COL_RST_RCVD").ToString().Length & ">" & ord("COL_RST_RCVD").ToString()
            If ord("COL_RST_SENT").ToString().Length > 0 Then sADIF = sADIF & "<rst_sent:" & ord("COL_RST_SENT").ToString().Length & ">" & ord("COL_RST_SENT").ToString()
            If ord("COL_RX_PWR").ToString().Length > 0 Then sADIF = sADIF & "<rx_pwr:" & ord("COL_RX_PWR").ToString().Length & ">" & ord("COL_RX_PWR").ToString()
            If ord("COL_SAT_MODE").ToString().Length > 0 Then sADIF = sADIF & "<sat_mode:" & ord("COL_SAT_MODE").ToString().Length & ">" & ord("COL_SAT_MODE").ToString()
            If ord("COL_SAT_NAME").ToString().Length > 0 Then sADIF = sADIF & "<sat_name:" & ord("COL_SAT_NAME").ToString().Length & ">" & ord("COL_SAT_NAME").ToString()
            If ord("COL_SFI").ToString().Length > 0 Then sADIF = sADIF & "<sfi:" & ord("COL_SFI").ToString().Length & ">" & ord("COL_SFI").ToString()
            If ord("COL_SIG").ToString().Length > 0 Then sADIF = sADIF & "<sig:" & ord("COL_SIG").ToString().Length & ">" & ord("COL_SIG").ToString()
            If ord("COL_SIG_INFO").ToString().Length > 0 Then sADIF = sADIF & "<sig_info:" & ord("COL_SIG_INFO").ToString().Length & ">" & ord("COL_SIG_INFO").ToString()
            If ord("COL_SKCC").ToString().Length > 0 Then sADIF = sADIF & "<skcc:" & ord("COL_SKCC").ToString().Length & ">" & ord("COL_SKCC").ToString()
            If ord("COL_SRX").ToString().Length > 0 Then sADIF = sADIF & "<srx:" & ord("COL_SRX").ToString().Length & ">" & ord("COL_SRX").ToString()
            If ord("COL_SRX_STRING").ToString().Length > 0 Then sADIF = sADIF & "<srx_string:" & ord("COL_SRX_STRING").ToString().Length & ">" & ord("COL_SRX_STRING").ToString()
            If ord("COL_STATE").ToString().Length > 0 Then sADIF = sADIF & "<state:" & ord("COL_STATE").ToString().Length & ">" & ord("COL_STATE").ToString()
            ' station_callsign and operator are separate fields. Each is written only if its own
            ' column is non-empty, and neither falls back to the other.
            If ord("COL_STATION_CALLSIGN").ToString().Length > 0 Then sADIF = sADIF & "<station_callsign:" & ord("COL_STATION_CALLSIGN").ToString().Length & ">" & ord("COL_STATION_CALLSIGN").ToString()
            If ord("COL_STX").ToString().Length > 0 Then sADIF = sADIF & "<stx:" & ord("COL_STX").ToString().Length & ">" & ord("COL_STX").ToString()
            If ord("COL_STX_STRING").ToString().Length > 0 Then sADIF = sADIF & "<stx_string:" & ord("COL_STX_STRING").ToString().Length & ">" & ord("COL_STX_STRING").ToString()
            If ord("COL_SWL").ToString().Length > 0 Then sADIF = sADIF & "<swl:" & ord("COL_SWL").ToString().Length & ">" & ord("COL_SWL").ToString()
            If ord("COL_TEN_TEN").ToString().Length > 0 Then sADIF = sADIF & "<ten_ten:" & ord("COL_TEN_TEN").ToString().Length & ">" & ord("COL_TEN_TEN").ToString()
            ' time_off comes before time_on in the output. ADIF readers find fields by tag name,
            ' so their order within a record does not affect parsing.
            If ord("COL_TIME_OFF").ToString().Length > 0 Then sADIF = sADIF & "<time_off:" & ord("COL_TIME_OFF").ToString().Length & ">" & ord("COL_TIME_OFF").ToString()
            If ord("COL_TIME_ON").ToString().Length > 0 Then sADIF = sADIF & "<time_on:" & ord("COL_TIME_ON").ToString().Length & ">" & ord("COL_TIME_ON").ToString()
            If ord("COL_TX_PWR").ToString().Length > 0 Then sADIF = sADIF & "<tx_pwr:" & ord("COL_TX_PWR").ToString().Length & ">" & ord("COL_TX_PWR").ToString()
            If ord("COL_WEB").ToString().Length > 0 Then sADIF = sADIF & "<web:" & ord("COL_WEB").ToString().Length & ">" & ord("COL_WEB").ToString()
            ' Two CRLFs after <eor> leave a blank line between records when several results are
            ' appended together. Only a record built all the way to this point gets the <eor>
            ' marker.
            sADIF = sADIF & "<eor>" & vbCrLf & vbCrLf

            ' Closes the reader on success. The Finally closes it too, which also covers the
            ' no-row exit and the exception path.
            ord.Close()
        Catch ex As Exception
            ' Any failure, whether from the connection, a missing column or a date conversion, is
            ' logged, shown in a message box and then swallowed. The function still returns
            ' whatever sADIF had reached, so a partial record without <eor> can come back.
            writeDebug("modMain : loadADIFData : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' ord is still Nothing if ExecuteReader threw before assigning it, hence the check.
            If ord IsNot Nothing Then ord.Close()
        End Try

        ' Placed after the Try so it runs on every path, including the caught-error path.
        oCmd.Dispose()

        ' Nothing when no row matched or the query failed before the first field. Otherwise the
        ' record text, complete or partial.
        Return sADIF
    End Function

#End Region

End Module
