Option Compare Text
Option Explicit On
Imports System.Data.Odbc
Imports System.Data.SQLite
Imports System.Net.Mail
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Partial Module modMain
    ''' <summary>
    ''' Builds one CSV line for the contact whose COL_PRIMARY_KEY equals recid. It emits 109 fields
    ''' in a fixed order, separated by 108 delimiters and ended by CRLF. Any header row written
    ''' elsewhere has to list the columns in this same order.
    ''' </summary>
    Public Function loadCSVData(ByVal recid As String)
        ' Starting from Nothing works because VB concatenation treats Nothing as an empty string.
        ' The line is correct whether or not an opening quote is added next.
        Dim contactData As String = Nothing
        ' Columns are read by name below, so their order in the table does not matter. Every
        ' column named below must exist in the contacts table, though, or its lookup raises an
        ' error.
        Dim sqlstring As String = "SELECT * FROM contacts WHERE COL_PRIMARY_KEY = ?"
        ' odbcConn must already be open. This function never opens or closes it; it only disposes
        ' the command and closes the reader it creates.
        Dim selectCommand As New OdbcCommand(sqlstring, modMain.odbcConn)
        ' ODBC binds "?" placeholders by position, not by name. The name given here is ignored,
        ' and a second placeholder would need a second Add in matching order.
        selectCommand.Parameters.AddWithValue("?", recid)
        ' ExecuteReader runs the parameterized query and returns a forward-only reader that sits
        ' before the first row, so nothing can be read until Read is called. The reader keeps the
        ' connection busy until it is closed near the end of the function, and every column lookup
        ' below has to happen in that window.
        Dim singleResult As OdbcDataReader = selectCommand.ExecuteReader
        ' The caller must pass a key that exists. The return value of Read is not checked, so with
        ' no matching row the first column access below raises an error. If several rows share the
        ' key, only the first one read is exported.
        singleResult.Read()

        ' Each field follows the same pattern: an optional opening quote, the value if it is
        ' non-empty, an optional closing quote, then the delimiter. Only the last field, COL_WEB,
        ' has no delimiter after it.
        If csvExportQuotes Then contactData = """"
        ' A database null reads as DBNull, whose ToString is empty, so a null column and an empty
        ' string produce the same empty field. The Length check only skips appending an empty
        ' string and does not change the output.
        If singleResult("COL_CALL").ToString.Length > 0 Then contactData &= singleResult("COL_CALL").ToString
        ' The closing quote is written whether or not a value was appended. With quoting on, an
        ' empty or null field still comes out as two adjacent quote marks rather than nothing. For
        ' example, with quotes on and a comma delimiter, a call value ABC gives "ABC" and a null
        ' call gives "".
        If csvExportQuotes Then contactData &= """"
        ' The delimiter is written unconditionally, so every field keeps its position even when it
        ' is empty. With quotes off and a comma delimiter, a row whose call is ABC and whose
        ' address and age are null begins ABC,,, which still puts the fourth value in the fourth
        ' column. csvExportDelimiter is not a parameter, so the caller must set it before calling.
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Apart from COL_COMMENT, no field has delimiter or quote characters in its value changed
        ' before it is appended. An address that contains the delimiter is written with that
        ' character intact, and an address that spans lines is flattened by the replacements at
        ' the end.
        If singleResult("COL_ADDRESS").ToString.Length > 0 Then contactData &= singleResult("COL_ADDRESS").ToString
        ' With quotes on, two neighbouring fields are joined as quote, delimiter, quote. With
        ' quotes off, they are joined by the delimiter alone.
        If csvExportQuotes Then contactData &= """"
        ' The delimiter is written between fields, never before the first one or after the last. A
        ' field added at the end needs a delimiter placed in front of it, not after it.
        contactData &= csvExportDelimiter
        ' The age column is turned into text with ToString, so the type the driver returns decides
        ' the text. An integer column yields plain digits such as 42, and a null yields an empty
        ' field.
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_AGE").ToString.Length > 0 Then contactData &= singleResult("COL_AGE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Each block reads the column twice, once for the length test and once to append. Both
        ' lookups go by name on the same current row, so they see the same value.
        If singleResult("COL_A_INDEX").ToString.Length > 0 Then contactData &= singleResult("COL_A_INDEX").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_ANT_AZ").ToString.Length > 0 Then contactData &= singleResult("COL_ANT_AZ").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_ANT_EL").ToString.Length > 0 Then contactData &= singleResult("COL_ANT_EL").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Columns are looked up through the reader's string indexer, which matches the names the
        ' driver reports. A column renamed in the table must be renamed here too, or the lookup
        ' fails at run time rather than at compile time.
        If singleResult("COL_ANT_PATH").ToString.Length > 0 Then contactData &= singleResult("COL_ANT_PATH").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_ARRL_SECT").ToString.Length > 0 Then contactData &= singleResult("COL_ARRL_SECT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Band and the other code-like columns are copied verbatim, including any case differences
        ' or surrounding spaces stored in the table. Nothing here trims or upper-cases values.
        If singleResult("COL_BAND").ToString.Length > 0 Then contactData &= singleResult("COL_BAND").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_BAND_RX").ToString.Length > 0 Then contactData &= singleResult("COL_BAND_RX").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_CHECK").ToString.Length > 0 Then contactData &= singleResult("COL_CHECK").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_CLASS").ToString.Length > 0 Then contactData &= singleResult("COL_CLASS").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_CNTY").ToString.Length > 0 Then contactData &= singleResult("COL_CNTY").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Free-text fields like this one can hold line breaks. Those breaks are turned into spaces
        ' at the end rather than here.
        If singleResult("COL_COMMENT").ToString.Length > 0 Then contactData &= If(csvExportQuotes, singleResult("COL_COMMENT").ToString, Replace(singleResult("COL_COMMENT").ToString, csvExportDelimiter, " "))
        ' When quoting is on, the comment value above is appended untouched, and any delimiter
        ' characters in it are enclosed only by the surrounding quotes. When quoting is off, each
        ' delimiter in it becomes a space. With a semicolon delimiter, a comment a;b is written as
        ' "a;b" when quoted or as a b when unquoted.
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_CONT").ToString.Length > 0 Then contactData &= singleResult("COL_CONT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_CONTACTED_OP").ToString.Length > 0 Then contactData &= singleResult("COL_CONTACTED_OP").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_CONTEST_ID").ToString.Length > 0 Then contactData &= singleResult("COL_CONTEST_ID").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_COUNTRY").ToString.Length > 0 Then contactData &= singleResult("COL_COUNTRY").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_CQZ").ToString.Length > 0 Then contactData &= singleResult("COL_CQZ").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' If the driver returns this column as a floating-point number, ToString uses the current
        ' culture, so the decimal separator follows the machine's regional settings. With quotes
        ' off and a comma delimiter, a value rendered as 12,5 would be read by a comma-splitting
        ' reader as two fields.
        If singleResult("COL_DISTANCE").ToString.Length > 0 Then contactData &= singleResult("COL_DISTANCE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_DXCC").ToString.Length > 0 Then contactData &= singleResult("COL_DXCC").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_EMAIL").ToString.Length > 0 Then contactData &= singleResult("COL_EMAIL").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_EQ_CALL").ToString.Length > 0 Then contactData &= singleResult("COL_EQ_CALL").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Date columns are emitted through ToString as well. A column stored as text comes out
        ' unchanged. A column the driver returns as a date type is formatted with the current
        ' culture's default pattern, which includes a time part, so the two kinds of storage give
        ' differently shaped text.
        If singleResult("COL_EQSL_QSLRDATE").ToString.Length > 0 Then contactData &= singleResult("COL_EQSL_QSLRDATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_EQSL_QSLSDATE").ToString.Length > 0 Then contactData &= singleResult("COL_EQSL_QSLSDATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_EQSL_QSL_RCVD").ToString.Length > 0 Then contactData &= singleResult("COL_EQSL_QSL_RCVD").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_EQSL_QSL_SENT").ToString.Length > 0 Then contactData &= singleResult("COL_EQSL_QSL_SENT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_EQSL_STATUS").ToString.Length > 0 Then contactData &= singleResult("COL_EQSL_STATUS").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Every field is written whether or not it means anything for a given contact. A column
        ' that is usually empty still costs one delimiter, or one delimiter and two quote marks
        ' when quoting is on.
        If singleResult("COL_FISTS").ToString.Length > 0 Then contactData &= singleResult("COL_FISTS").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_FISTS_CC").ToString.Length > 0 Then contactData &= singleResult("COL_FISTS_CC").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_FORCE_INIT").ToString.Length > 0 Then contactData &= singleResult("COL_FORCE_INIT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Frequency values get the same culture-dependent formatting as other numbers if the
        ' driver returns a numeric type. A text column is copied character for character.
        If singleResult("COL_FREQ").ToString.Length > 0 Then contactData &= singleResult("COL_FREQ").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_FREQ_RX").ToString.Length > 0 Then contactData &= singleResult("COL_FREQ_RX").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_GRIDSQUARE").ToString.Length > 0 Then contactData &= singleResult("COL_GRIDSQUARE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_HEADING").ToString.Length > 0 Then contactData &= singleResult("COL_HEADING").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_IOTA").ToString.Length > 0 Then contactData &= singleResult("COL_IOTA").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_ITUZ").ToString.Length > 0 Then contactData &= singleResult("COL_ITUZ").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_K_INDEX").ToString.Length > 0 Then contactData &= singleResult("COL_K_INDEX").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Latitude and longitude are written as stored, with no rounding or sign handling here. A
        ' value of -33.5 in the table appears as -33.5 in the line, subject only to the ToString
        ' formatting of its type.
        If singleResult("COL_LAT").ToString.Length > 0 Then contactData &= singleResult("COL_LAT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_LON").ToString.Length > 0 Then contactData &= singleResult("COL_LON").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_LOTW_QSLRDATE").ToString.Length > 0 Then contactData &= singleResult("COL_LOTW_QSLRDATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_LOTW_QSLSDATE").ToString.Length > 0 Then contactData &= singleResult("COL_LOTW_QSLSDATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_LOTW_QSL_RCVD").ToString.Length > 0 Then contactData &= singleResult("COL_LOTW_QSL_RCVD").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_LOTW_QSL_SENT").ToString.Length > 0 Then contactData &= singleResult("COL_LOTW_QSL_SENT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_LOTW_STATUS").ToString.Length > 0 Then contactData &= singleResult("COL_LOTW_STATUS").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MAX_BURSTS").ToString.Length > 0 Then contactData &= singleResult("COL_MAX_BURSTS").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' The order that matters is simply the order of these blocks. Moving any block shifts the
        ' position of every later field, so a header written elsewhere has to move in step.
        If singleResult("COL_MODE").ToString.Length > 0 Then contactData &= singleResult("COL_MODE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MS_SHOWER").ToString.Length > 0 Then contactData &= singleResult("COL_MS_SHOWER").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_CITY").ToString.Length > 0 Then contactData &= singleResult("COL_MY_CITY").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_CNTY").ToString.Length > 0 Then contactData &= singleResult("COL_MY_CNTY").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_COUNTRY").ToString.Length > 0 Then contactData &= singleResult("COL_MY_COUNTRY").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_CQ_ZONE").ToString.Length > 0 Then contactData &= singleResult("COL_MY_CQ_ZONE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_FISTS").ToString.Length > 0 Then contactData &= singleResult("COL_MY_FISTS").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_GRIDSQUARE").ToString.Length > 0 Then contactData &= singleResult("COL_MY_GRIDSQUARE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_IOTA").ToString.Length > 0 Then contactData &= singleResult("COL_MY_IOTA").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_ITU_ZONE").ToString.Length > 0 Then contactData &= singleResult("COL_MY_ITU_ZONE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_LAT").ToString.Length > 0 Then contactData &= singleResult("COL_MY_LAT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_LON").ToString.Length > 0 Then contactData &= singleResult("COL_MY_LON").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_NAME").ToString.Length > 0 Then contactData &= singleResult("COL_MY_NAME").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_POSTAL_CODE").ToString.Length > 0 Then contactData &= singleResult("COL_MY_POSTAL_CODE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_RIG").ToString.Length > 0 Then contactData &= singleResult("COL_MY_RIG").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_SIG").ToString.Length > 0 Then contactData &= singleResult("COL_MY_SIG").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_SIG_INFO").ToString.Length > 0 Then contactData &= singleResult("COL_MY_SIG_INFO").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_STATE").ToString.Length > 0 Then contactData &= singleResult("COL_MY_STATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_MY_STREET").ToString.Length > 0 Then contactData &= singleResult("COL_MY_STREET").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Name is free text like address and notes. Any line breaks in it are flattened by the
        ' replacements at the end, and any delimiter character in it is kept as is.
        If singleResult("COL_NAME").ToString.Length > 0 Then contactData &= singleResult("COL_NAME").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Notes are free text too. Their line breaks are replaced together with all the others
        ' after the last field is added.
        If singleResult("COL_NOTES").ToString.Length > 0 Then contactData &= singleResult("COL_NOTES").ToString
        ' Unlike COL_COMMENT, the notes value gets no delimiter replacement, whether or not
        ' quoting is on. Only its line breaks change later.
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_NR_BURSTS").ToString.Length > 0 Then contactData &= singleResult("COL_NR_BURSTS").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_NR_PINGS").ToString.Length > 0 Then contactData &= singleResult("COL_NR_PINGS").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Operator and the callsign columns near it are copied as stored. Nothing here compares
        ' them or fills one from another, so an empty operator stays empty even when other
        ' callsign columns hold values.
        If singleResult("COL_OPERATOR").ToString.Length > 0 Then contactData &= singleResult("COL_OPERATOR").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_OWNER_CALLSIGN").ToString.Length > 0 Then contactData &= singleResult("COL_OWNER_CALLSIGN").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_PFX").ToString.Length > 0 Then contactData &= singleResult("COL_PFX").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_PRECEDENCE").ToString.Length > 0 Then contactData &= singleResult("COL_PRECEDENCE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_PROP_MODE").ToString.Length > 0 Then contactData &= singleResult("COL_PROP_MODE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_PUBLIC_KEY").ToString.Length > 0 Then contactData &= singleResult("COL_PUBLIC_KEY").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' The QSL message is another free-text column handled by the generic pattern: it is
        ' appended verbatim, and its line breaks are flattened afterwards.
        If singleResult("COL_QSLMSG").ToString.Length > 0 Then contactData &= singleResult("COL_QSLMSG").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSLRDATE").ToString.Length > 0 Then contactData &= singleResult("COL_QSLRDATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSLSDATE").ToString.Length > 0 Then contactData &= singleResult("COL_QSLSDATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSL_RCVD").ToString.Length > 0 Then contactData &= singleResult("COL_QSL_RCVD").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSL_RCVD_VIA").ToString.Length > 0 Then contactData &= singleResult("COL_QSL_RCVD_VIA").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSL_SENT").ToString.Length > 0 Then contactData &= singleResult("COL_QSL_SENT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSL_SENT_VIA").ToString.Length > 0 Then contactData &= singleResult("COL_QSL_SENT_VIA").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSL_VIA").ToString.Length > 0 Then contactData &= singleResult("COL_QSL_VIA").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSO_COMPLETE").ToString.Length > 0 Then contactData &= singleResult("COL_QSO_COMPLETE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' If the driver returns this column as a date type, the default ToString gives both a date
        ' and a time. A text column holding only a date is copied unchanged.
        If singleResult("COL_QSO_DATE").ToString.Length > 0 Then contactData &= singleResult("COL_QSO_DATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QSO_RANDOM").ToString.Length > 0 Then contactData &= singleResult("COL_QSO_RANDOM").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_QTH").ToString.Length > 0 Then contactData &= singleResult("COL_QTH").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_RIG").ToString.Length > 0 Then contactData &= singleResult("COL_RIG").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_RST_RCVD").ToString.Length > 0 Then contactData &= singleResult("COL_RST_RCVD").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_RST_SENT").ToString.Length > 0 Then contactData &= singleResult("COL_RST_SENT").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_RX_PWR").ToString.Length > 0 Then contactData &= singleResult("COL_RX_PWR").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Values are not length-limited or truncated. A long satellite name, like any other long
        ' value, is appended in full, and each append builds a new string from the old one plus
        ' the addition.
        If singleResult("COL_SAT_MODE").ToString.Length > 0 Then contactData &= singleResult("COL_SAT_MODE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_SAT_NAME").ToString.Length > 0 Then contactData &= singleResult("COL_SAT_NAME").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_SFI").ToString.Length > 0 Then contactData &= singleResult("COL_SFI").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_SIG").ToString.Length > 0 Then contactData &= singleResult("COL_SIG").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_SIG_INFO").ToString.Length > 0 Then contactData &= singleResult("COL_SIG_INFO").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_SKCC").ToString.Length > 0 Then contactData &= singleResult("COL_SKCC").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_SRX").ToString.Length > 0 Then contactData &= singleResult("COL_SRX").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_SRX_STRING").ToString.Length > 0 Then contactData &= singleResult("COL_SRX_STRING").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_STATE").ToString.Length > 0 Then contactData &= singleResult("COL_STATE").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_STATION_CALLSIGN").ToString.Length > 0 Then contactData &= singleResult("COL_STATION_CALLSIGN").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Sent and received exchange values come from separate columns and are not combined, so
        ' each keeps its own position in the line.
        If singleResult("COL_STX").ToString.Length > 0 Then contactData &= singleResult("COL_STX").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_STX_STRING").ToString.Length > 0 Then contactData &= singleResult("COL_STX_STRING").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_SWL").ToString.Length > 0 Then contactData &= singleResult("COL_SWL").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_TEN_TEN").ToString.Length > 0 Then contactData &= singleResult("COL_TEN_TEN").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' Time off is written before time on here. A reader of the file must follow the header
        ' order rather than assume that the start time comes first.
        If singleResult("COL_TIME_OFF").ToString.Length > 0 Then contactData &= singleResult("COL_TIME_OFF").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        If singleResult("COL_TIME_ON").ToString.Length > 0 Then contactData &= singleResult("COL_TIME_ON").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' The last delimiter of the line is written after this field, and COL_WEB follows without
        ' one.
        If singleResult("COL_TX_PWR").ToString.Length > 0 Then contactData &= singleResult("COL_TX_PWR").ToString
        If csvExportQuotes Then contactData &= """"
        contactData &= csvExportDelimiter
        If csvExportQuotes Then contactData &= """"
        ' This is the last field, so it has no delimiter after it. A column added after it needs a
        ' delimiter appended before its own opening quote.
        If singleResult("COL_WEB").ToString.Length > 0 Then contactData &= singleResult("COL_WEB").ToString
        ' With quotes on, a finished line therefore ends with a quote mark just before the CRLF.
        ' With quotes off, it ends with the web value itself, or directly after the final
        ' delimiter when that value is empty.
        If csvExportQuotes Then contactData &= """"
        ' Line breaks are replaced only after the whole line is assembled, so each field stays on
        ' one line. CRLF is replaced first so a Windows line break becomes a single space;
        ' LF-first would split it into two spaces.
        contactData = Replace(contactData, vbCrLf, " ")
        ' This bare LF pass catches Unix-style breaks left after the CRLF pass. For example, a
        ' value a CRLF b LF c becomes a b c after the passes, with each break turning into exactly
        ' one space.
        contactData = Replace(contactData, vbLf, " ")
        ' This pass handles any lone carriage return that is left over. After the three passes no
        ' CR or LF remains anywhere in the line, so the CRLF added next is the only row separator.
        ' Quoted fields get the same treatment, so the flattening does not depend on
        ' csvExportQuotes.
        contactData = Replace(contactData, vbCr, " ")
        ' The terminating CRLF is appended after the replacements, which keeps the replacements
        ' from turning it into a space. Moving this line above them would lose the row terminator.
        contactData &= vbCrLf
        ' Closing the reader frees the connection for the next command. A second reader on the
        ' same ODBC connection cannot run while this one is still open.
        singleResult.Close()
        ' The command is disposed only after the reader it produced has been closed. The
        ' connection itself stays open for the caller's next row.
        selectCommand.Dispose()
        ' No As clause is given, so the function's return type is Object, and the String built
        ' above is returned through it. Callers that store the result in a String depend on
        ' implicit conversion. The result always ends with exactly one CRLF, so callers can write
        ' lines back to back without adding separators.
        Return contactData
    End Function
End Module
