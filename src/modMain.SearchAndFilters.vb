' Turns search field labels and filter form inputs into SQLite column names and WHERE fragments,
' and cleans strings and dates for use in SQL text. LoadSearchFields fills the shared
' SearchFieldList array. sqlAllFields then walks that array, passing each label through
' FieldtoTable to build a comma-separated column list. AddFilters reads named controls through
' getControlValue and adds one " AND ..." clause per active filter, so its result is meant to
' follow a query that already has a WHERE condition. Because of Option Compare Text, string
' comparisons with = and Select Case in this file ignore case.
Option Compare Text

Imports System
Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions

Partial Module modMain

    ''' <summary>
    ''' Splits the fixed label list on commas and copies each label, in order, into SearchFieldList
    ''' starting at index 0, so that array must hold at least as many slots as there are labels.
    ''' Labels must match the Case strings in FieldtoTable, or they reach the SQL unchanged. Always
    ''' returns True.
    ''' </summary>
    Public Function LoadSearchFields()
        '//put the search fields in an array.
        Dim sSearchFields As String() = "Address,Age,A Index,Ant Azimuth,Ant Elevation,Ant Path,ARRL Section,Band,Band Rcvd,Call,Check,Class,Comment,Continent,Contest Id,Country,County,CQ Zone,Distance,DXCC,eQSL Rcvd,eQSL QSL Rcvd Date,eQSL Sent,eQSL QSL Sent Date,FISTS,FISTS Century Club,Frequency,Frequency Rcvd,Gridsquare,IOTA,ITU Zone,K Index,Lat,Lon,LOTW QSL Rcvd,LOTW QSL Rcvd Date,LOTW QSL Sent,LOTW QSL Sent Date,Max Bursts,Mode,MS Shower,My City,My County,My Country,My CQ Zone,My FISTS,My Gridsquare,My IOTA,My ITU Zone,My Lat,My Lon,My Name,My Postal Code,My Rig,My Special Interest Group,My SIG Info,My State,My Street,Name,Prefix,Precedence,Prop Mode,QSL Rcvd,QSL Rcvd Date,QSL Sent,QSL Sent Date,QSO Date,QTH,Record Id,RST Rcvd,RST Sent,Sat Mode,Sat Name,Straight Key Century Club,Solar Flux,Special Interest Group,State,Ten-Ten,Time On,Time Off,TX Power,User Defined 0,User Defined 1,User Defined 2,User Defined 3,User Defined 4,User Defined 5,User Defined 6,User Defined 7,User Defined 8,User Defined 9".Split(CType(",", Char()))

        For x As Integer = 0 To UBound(sSearchFields)
            SearchFieldList(x) = sSearchFields(x)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Maps a display label to its database column, e.g. "CQ Zone" gives "COL_CQZ"; under Option
    ''' Compare Text, "cq zone" matches too. Callers always get a string back: either a column name
    ''' or the input itself.
    ''' </summary>
    Public Function FieldtoTable(fieldName As String) As String

        Select Case fieldName
            Case "Address"
                FieldtoTable = "COL_ADDRESS"
            Case "Age"
                FieldtoTable = "COL_AGE"
            Case "A Index"
                FieldtoTable = "COL_A_INDEX"
            Case "Ant Azimuth"
                FieldtoTable = "COL_ANT_AZ"
            Case "Ant Elevation"
                FieldtoTable = "COL_ANT_EL"
            Case "Ant Path"
                FieldtoTable = "COL_ANT_PATH"
            Case "ARRL Section"
                FieldtoTable = "COL_ARRL_SECT"
            Case "Band"
                FieldtoTable = "COL_BAND"
            Case "Band Rcvd"
                FieldtoTable = "COL_BAND_RX"
            Case "Call"
                FieldtoTable = "COL_CALL"
            Case "Check"
                FieldtoTable = "COL_CHECK"
            Case "Class"
                FieldtoTable = "COL_CLASS"
            Case "Comment"
                FieldtoTable = "COL_COMMENT"
            Case "Continent"
                FieldtoTable = "COL_CONT"
            Case "Contest Id"
                FieldtoTable = "COL_CONTEST_ID"
            Case "Country"
                FieldtoTable = "COL_COUNTRY"
            Case "County"
                FieldtoTable = "COL_CNTY"
            Case "CQ Zone"
                FieldtoTable = "COL_CQZ"
            Case "Distance"
                FieldtoTable = "COL_DISTANCE"
            Case "DXCC"
                FieldtoTable = "COL_DXCC"
            Case "eQSL Rcvd"
                FieldtoTable = "COL_EQSL_QSL_RCVD"
            Case "eQSL Sent"
                FieldtoTable = "COL_EQSL_QSL_SENT"
            Case "eQSL QSL Rcvd Date"
                FieldtoTable = "COL_EQSL_QSLRDATE"
            Case "eQSL QSL Sent Date"
                FieldtoTable = "COL_EQSL_QSLSDATE"
            Case "FISTS"
                FieldtoTable = "COL_FISTS"
            Case "FISTS Century Club"
                FieldtoTable = "COL_FISTS_CC"
            Case "Frequency"
                FieldtoTable = "COL_FREQ"
            Case "Frequency Rcvd"
                FieldtoTable = "COL_FREQ_RX"
            Case "Gridsquare"
                FieldtoTable = "COL_GRIDSQUARE"
            Case "IOTA"
                FieldtoTable = "COL_IOTA"
            Case "ITU Zone"
                FieldtoTable = "COL_ITUZ"
            Case "K Index"
                FieldtoTable = "COL_K_INDEX"
            Case "Lat"
                FieldtoTable = "COL_LAT"
            Case "Lon"
                FieldtoTable = "COL_LON"
            Case "LOTW QSL Rcvd"
                FieldtoTable = "COL_LOTW_QSL_RCVD"
            Case "LOTW QSL Sent"
                FieldtoTable = "COL_LOTW_QSL_SENT"
            Case "LOTW QSL Rcvd Date"
                FieldtoTable = "COL_LOTW_QSLRDATE"
            Case "LOTW QSL Sent Date"
                FieldtoTable = "COL_LOTW_QSLSDATE"
            Case "Max Bursts"
                FieldtoTable = "COL_MAX_BURSTS"
            Case "Mode"
                FieldtoTable = "COL_MODE"
            Case "MS Shower"
                FieldtoTable = "COL_MS_SHOWER"
            Case "My City"
                FieldtoTable = "COL_MY_CITY"
            Case "My County"
                FieldtoTable = "COL_MY_CNTY"
            Case "My Country"
                FieldtoTable = "COL_MY_COUNTRY"
            Case "My CQ Zone"
                FieldtoTable = "COL_MY_CQ_ZONE"
            Case "My FISTS"
                FieldtoTable = "COL_MY_FISTS"
            Case "My Gridsquare"
                FieldtoTable = "COL_MY_GRIDSQUARE"
            Case "My IOTA"
                FieldtoTable = "COL_MY_IOTA"
            Case "My ITU Zone"
                FieldtoTable = "COL_MY_ITU_ZONE"
            Case "My Lat"
                FieldtoTable = "COL_MY_LAT"
            Case "My Lon"
                FieldtoTable = "COL_MY_LON"
            Case "My Name"
                FieldtoTable = "COL_MY_NAME"
            Case "My Postal Code"
                FieldtoTable = "COL_MY_POSTAL_CODE"
            Case "My Rig"
                FieldtoTable = "COL_MY_RIG"
            Case "My Special Interest Group"
                FieldtoTable = "COL_MY_SIG"
            Case "My SIG Info"
                FieldtoTable = "COL_MY_SIG_INFO"
            Case "My State"
                FieldtoTable = "COL_MY_STATE"
            Case "My Street"
                FieldtoTable = "COL_MY_STREET"
            Case "Name"
                FieldtoTable = "COL_NAME"
            Case "Prefix"
                FieldtoTable = "COL_PFX"
            Case "Precedence"
                FieldtoTable = "COL_PRECEDENCE"
            Case "Prop Mode"
                FieldtoTable = "COL_PROP_MODE"
            Case "QSL Rcvd"
                FieldtoTable = "COL_QSL_RCVD"
            Case "QSL Sent"
                FieldtoTable = "COL_QSL_SENT"
            Case "QSL Rcvd Date"
                FieldtoTable = "COL_QSLRDATE"
            Case "QSL Sent Date"
                FieldtoTable = "COL_QSLSDATE"
            Case "QSO Date"
                FieldtoTable = "COL_QSO_DATE"
            Case "QTH"
                FieldtoTable = "COL_QTH"
            ' "Record Id" maps to the primary key column, so searches on it match row keys.
            Case "Record Id"
                FieldtoTable = "COL_PRIMARY_KEY"
            Case "RST Rcvd"
                FieldtoTable = "COL_RST_RCVD"
            Case "RST Sent"
                FieldtoTable = "COL_RST_SENT"
            Case "Sat Mode"
                FieldtoTable = "COL_SAT_MODE"
            Case "Sat Name"
                FieldtoTable = "COL_SAT_NAME"
            Case "Solar Flux"
                FieldtoTable = "COL_SFI"
            Case "Special Interest Group"
                FieldtoTable = "COL_SIG"
            Case "Straight Key Century Club"
                FieldtoTable = "COL_SKCC"
            Case "State"
                FieldtoTable = "COL_STATE"
            Case "Ten-Ten"
                FieldtoTable = "COL_TEN_TEN"
            Case "Time Off"
                FieldtoTable = "COL_TIME_OFF"
            Case "Time On"
                FieldtoTable = "COL_TIME_ON"
            Case "TX Power"
                FieldtoTable = "COL_TX_PWR"
            Case "User Defined 0"
                FieldtoTable = "COL_USER_DEFINED_0"
            Case "User Defined 1"
                FieldtoTable = "COL_USER_DEFINED_1"
            Case "User Defined 2"
                FieldtoTable = "COL_USER_DEFINED_2"
            Case "User Defined 3"
                FieldtoTable = "COL_USER_DEFINED_3"
            Case "User Defined 4"
                FieldtoTable = "COL_USER_DEFINED_4"
            Case "User Defined 5"
                FieldtoTable = "COL_USER_DEFINED_5"
            Case "User Defined 6"
                FieldtoTable = "COL_USER_DEFINED_6"
            Case "User Defined 7"
                FieldtoTable = "COL_USER_DEFINED_7"
            Case "User Defined 8"
                FieldtoTable = "COL_USER_DEFINED_8"
            Case "User Defined 9"
                FieldtoTable = "COL_USER_DEFINED_9"
            ' Unknown labels, including ones that are already column names such as "COL_CALL",
            ' pass through as they are; Nothing in gives Nothing out, since no Case is empty.
            Case Else
                FieldtoTable = fieldName
        End Select
        Return FieldtoTable
    End Function
    ''' <summary>
    ''' Builds a column list from SearchFieldList in array order. Each label becomes its column
    ''' followed by ", ", and the last two characters are then cut: {"Call","Band"} gives "COL_CALL,
    ''' COL_BAND, " and then "COL_CALL, COL_BAND".
    ''' </summary>
    Public Function sqlAllFields()
        Dim results As String = ""

        For x As Int16 = 0 To UBound(SearchFieldList)
            ' With Option Compare Text, both Nothing and "" equal vbNullString, so unfilled slots
            ' of SearchFieldList are skipped and leave no empty entry between commas.
            If SearchFieldList(x) = vbNullString Then Continue For
            results &= FieldtoTable(SearchFieldList(x)) & ", "
        Next
        results = results.Substring(0, results.Length - 2)
        Return results
    End Function
    ''' <summary>
    ''' Appends the id to the shared ADIFRecords string with a trailing "|", so ids 5 then 9 leave
    ''' "5|9|" at the end; the final "|" is not removed here. Always returns True.
    ''' </summary>
    Public Function addToExport(fieldId As String) As Boolean

        ADIFRecords &= fieldId & "|"

        Return True
    End Function
    ''' <summary>
    ''' Finds a control by name on the form and returns its value as a string. TextBox and ComboBox
    ''' give their Text. CheckBox and RadioButton give True/False, which the String return type
    ''' turns into "True" or "False". Each top-level control is tested twice in turn: first as the
    ''' container named groupName, whose direct children are searched, then as the wanted control
    ''' itself. Returns Nothing when no match of a handled type is found.
    ''' </summary>
    Public Function getControlValue(theForm As Form, controlName As String, Optional groupName As String = Nothing) As String

        writeDebug("modMain : getControlValue -> Started", True)
        writeDebug("modMain : getControlValue : controlName -> " & controlName, True)
        writeDebug("modMain : getControlValue : groupName -> " & groupName, True)


        For x As Int16 = 0 To theForm.Controls.Count - 1
            writeDebug("modMain : getControlValue : This Control Name -> " & theForm.Controls(x).Name, True)


            ' Only one level inside the group is searched; a control nested in a further container
            ' inside the group is not found by this branch.
            If theForm.Controls(x).Name = groupName Then
                writeDebug("modMain : getControlValue : This Group Name -> " & groupName, True)
                For Each grpCtrl As Control In theForm.Controls(x).Controls
                    ' A child with the right name but an unhandled type, such as a Label, returns
                    ' nothing here, and the search goes on through the remaining controls.
                    If grpCtrl.Name = controlName Then
                        writeDebug("modMain : getControlValue : " & controlName & " = " & grpCtrl.Name, True)
                        If TypeOf grpCtrl Is TextBox Then
                            writeDebug("modMain : getControlValue : " & grpCtrl.Name & " -> " & grpCtrl.Text, True)
                            Return grpCtrl.Text
                        ElseIf TypeOf grpCtrl Is ComboBox Then
                            Return grpCtrl.Text
                        ElseIf TypeOf grpCtrl Is CheckBox Then
                            If CType(grpCtrl, CheckBox).Checked = True Then
                                ' True leaves as the string "True". AddFilters relies on this: it
                                ' compares radio values with "True" and converts checkbox values
                                ' back with CType.
                                Return True
                            End If
                            Return False
                        ElseIf TypeOf grpCtrl Is RadioButton Then
                            If CType(grpCtrl, RadioButton).Checked Then
                                Return True
                            End If
                            Return False
                        End If
                    End If
                Next
            End If


            ' The top-level check handles only ComboBox, TextBox and CheckBox; a RadioButton
            ' outside the named group is not read.
            If theForm.Controls(x).Name = controlName Then
                writeDebug("modMain : getControlValue : controll TypeOf -> " & theForm.Controls(x).GetType().ToString, True)

                If TypeOf theForm.Controls(x) Is ComboBox Then
                    Return theForm.Controls(controlName).Text
                ElseIf TypeOf theForm.Controls(x) Is TextBox Then
                    Return theForm.Controls(controlName).Text
                ElseIf TypeOf theForm.Controls(x) Is CheckBox Then
                    If (CType(theForm.Controls(x), CheckBox)).Checked Then
                        Return (True)
                    Else
                        Return (False)
                    End If
                End If
            End If


        Next



        ' Reached when neither a group child nor a top-level control matched. AddFilters calls
        ' string methods on the result, so every control it names is expected to exist on the
        ' form.
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a WHERE fragment from the filter form's band, mode, QSL, power and operator inputs.
    ''' Each active filter adds a clause starting with " AND ". If no filter applies, the result
    ''' stays Nothing. Text values have their single quotes doubled before they are placed inside
    ''' SQL literals.
    ''' </summary>
    Public Function AddFilters(theForm As Form) As String
        Dim filterBand As String = Nothing
        Dim filterMode As String = Nothing
        Dim filterQSLType As String = Nothing
        Dim filterOperator As String = Nothing
        Dim filterWhere As String = Nothing
        Dim filterPower As String = Nothing

        writeDebug("modMain : AddFilters -> Checking Band value", True)
        ' Semicolons, colons and pipes become commas, so any of them can separate several bands:
        ' "20m;40m|15m" becomes "20m,40m,15m".
        filterBand = getControlValue(theForm, "textBand", "groupBand").Replace(";", ",").Replace(":", ",").Replace("|", ",")

        writeDebug("modMain : AddFilters : filterBand -> " & filterBand, True)

        ' A list of bands becomes one OR group: "20m,40m" gives " AND (COL_BAND='20m' OR
        ' COL_BAND='40m')". The named band groups below apply only when there is no comma.
        If filterBand.Contains(",") Then
            Dim filteredBandList() As String = filterBand.Split(CType(",", Char()))
            filterWhere &= " AND ("
            For Each fbl As String In filteredBandList
                filterWhere &= "COL_BAND='" & fbl.Replace("'", "''") & "' OR "
            Next
            ' Cuts the trailing " OR " (four characters) left after the last band.
            filterWhere = filterWhere.Substring(0, filterWhere.Length - 4)
            filterWhere &= ")"
        Else
            ' HF, HF+6, VU and WARC expand to fixed band lists. Any other non-empty value is
            ' matched as a single band, and an empty value adds nothing.
            If (filterBand.ToUpper = "HF") Then
                filterWhere &= " AND (COL_BAND='160M' OR COL_BAND='80M' OR COL_BAND='40M' OR COL_BAND='30M' OR COL_BAND='20M' " &
                    " OR COL_BAND='17M' OR COL_BAND='15M' OR COL_BAND='12M' OR COL_BAND='10M')"
            ElseIf (filterBand.ToUpper = "HF+6") Then
                filterWhere &= " AND (COL_BAND='160M' OR COL_BAND='80M' OR COL_BAND='40M' OR COL_BAND='30M' OR COL_BAND='20M' " &
                               " OR COL_BAND='17M' OR COL_BAND='15M' OR COL_BAND='12M' OR COL_BAND='10M' OR COL_BAND='6M')"
            ElseIf (filterBand.ToUpper() = "VU") Then
                filterWhere &= " AND (COL_BAND ='6M' OR COL_BAND='2M' OR COL_BAND='1.25M' OR COL_BAND='70CM' OR COL_BAND='33CM' " &
                    " OR COL_BAND='23CM' OR COL_BAND='13CM')"
            ElseIf (filterBand.ToUpper = "WARC") Then
                filterWhere &= " AND (COL_BAND = '30M' OR COL_BAND='17M' OR COL_BAND='12M')"
            ElseIf filterBand <> vbNullString Then
                filterWhere &= " AND COL_BAND='" & filterBand.Replace("'", "''") & "'"
            End If
        End If

        writeDebug("modMain : AddFilters -> Checking Mode value", True)
        filterMode = getControlValue(theForm, "textMode", "groupMode")

        writeDebug("modMain : AddFilters : filterMode -> " & filterMode, True)

        ' DIGITAL is matched by exclusion: every mode except the listed CW, voice and SSTV modes
        ' passes, so unlisted mode names are included. PHONE, SSB and PSK expand to fixed lists.
        If filterMode.ToUpper.Trim = "DIGITAL" Then
            filterWhere &= " AND COL_MODE <> 'CW' AND COL_MODE <> 'SSB' AND COL_MODE <> 'USB' AND COL_MODE <> 'LSB'" &
                    " AND COL_MODE <> 'FM' AND COL_MODE <> 'AM' AND COL_MODE<>'SSTV'"
        ElseIf filterMode.ToUpper.Trim = "PHONE" Then
            filterWhere &= " AND (COL_MODE='SSB' OR COL_MODE='USB' OR COL_MODE='LSB' OR COL_MODE='FM' OR COL_MODE='AM')"
        ElseIf filterMode.ToUpper.Trim = "SSB" Then
            filterWhere &= " AND (COL_MODE='SSB' OR COL_MODE='USB' OR COL_MODE='LSB')"
        ElseIf filterMode.ToUpper.Trim = "PSK" Then
            filterWhere &= " AND (COL_MODE='PSK10' OR COL_MODE='PSK31' OR COL_MODE='PSK63' OR COL_MODE='PSK125' OR COL_MODE='PSKAM10'" &
                           " OR COL_MODE='PSKAM31' OR COL_MODE='PSKAM40' OR COL_MODE='PSKFEC31' OR COL_MODE='PSKHELL'" &
                           " OR COL_MODE='QPSK31' OR COL_MODE='QPSK63' OR COL_MODE='QPSK125')"
        ElseIf filterMode <> vbNullString Then
            ' Any other mode is trimmed and uppercased before matching, so " ft8 " gives " AND
            ' COL_MODE='FT8'".
            filterWhere &= " AND COL_MODE='" & filterMode.ToUpper.Trim.Replace("'", "''") & "'"
        End If

        ' The checkbox value comes back as "True" or "False" and is converted to Boolean. A
        ' confirmation filter is added only when the box is checked.
        If CType(getControlValue(theForm, "chkQSL_RCVD", "groupQSL"), Boolean) Then
            filterQSLType = getControlValue(theForm, "cmbQSLType", "groupQSL")

            ' These comparisons ignore case under Option Compare Text. Card, LOTW and EQSL accept
            ' both Y and V; LOTW Confirmed and LOTW Verified each pick one of the two.
            If filterQSLType = "Card" Then
                filterWhere &= " AND (COL_QSL_RCVD='Y' OR COL_QSL_RCVD='V')"
            ElseIf filterQSLType = "LOTW" Then
                filterWhere &= " AND (COL_LOTW_QSL_RCVD='Y' OR COL_LOTW_QSL_RCVD='V')"
            ElseIf filterQSLType = "LOTW Confirmed" Then
                filterWhere &= " AND COL_LOTW_QSL_RCVD='Y'"
            ElseIf filterQSLType = "LOTW Verified" Then
                filterWhere &= " AND COL_LOTW_QSL_RCVD='V'"
            ElseIf filterQSLType = "Card+LOTW" Then
                filterWhere &= " AND (COL_QSL_RCVD='Y' OR COL_QSL_RCVD='V' OR COL_LOTW_QSL_RCVD='Y' OR COL_LOTW_QSL_RCVD='V')"
            ElseIf filterQSLType = "EQSL" Then
                filterWhere &= " AND (COL_EQSL_QSL_RCVD='Y' OR COL_EQSL_QSL_RCVD='V')"
            Else
                ' Any other QSL type, including an empty one, accepts Y or V from any of the three
                ' services.
                filterWhere &= " AND (COL_QSL_RCVD='Y' OR COL_LOTW_QSL_RCVD='Y' OR COL_EQSL_QSL_RCVD='Y'"        'QSLs
                filterWhere &= " OR COL_QSL_RCVD='V' OR COL_LOTW_QSL_RCVD='V' OR COL_EQSL_QSL_RCVD='V')"
            End If
        End If

        writeDebug("modMain : AddFilters -> Checkng Power value", True)

        filterPower = getControlValue(theForm, "textPower", "groupPower")
        writeDebug("modMain : AddFilters : filterPower -> " & filterPower, True)

        ' Val reads the leading number, so "100W" gives 100, and text with no leading number gives
        ' 0, which adds no power filter. The SQL gets the number Val returned, not the raw text.
        If Val(filterPower) > 0 Then
            ' The radios are tested in the order less, equal, greater, and the first checked one
            ' decides. If none is checked, no clause is added.
            If getControlValue(theForm, "radioPowerLess", "groupPower") = "True" Then
                filterWhere &= " AND COL_TX_PWR < " & Val(filterPower)
            ElseIf getControlValue(theForm, "radioPowerEqual", "groupPower") = "True" Then
                filterWhere &= " AND COL_TX_PWR = " & Val(filterPower)
            ElseIf getControlValue(theForm, "radioPowerGreater", "groupPower") = "True" Then
                filterWhere &= " AND COL_TX_PWR > " & Val(filterPower)
            End If
        End If

        writeDebug("modMain : AddFilters -> Checking Operator list", True)

        filterOperator = getControlValue(theForm, "textOperator", "groupOperator")

        writeDebug("modMain : AddFilters : filterOperator -> " & filterOperator, True)

        ' Operators are entered one per line and become an OR group. For example, "OP1" and "OP2"
        ' on two lines give " AND (COL_OPERATOR = 'OP1' OR COL_OPERATOR = 'OP2')".
        If filterOperator.Trim <> vbNullString Then
            filterWhere &= " AND ("
            ' Splitting on CR alone leaves the LF of each CRLF at the start of the next item,
            ' which the next line strips.
            For Each item As String In getControlValue(theForm, "textOperator", "groupOperator").Split(CType(vbCr, Char()))
                item = item.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "")
                ' Blank lines are skipped. Because the trimmed text was not empty, at least one
                ' item is added, so the four characters cut below are always a trailing " OR ".
                If item.Trim <> "" Then
                    filterWhere &= "COL_OPERATOR = '" & item.Replace("'", "''") & "' OR "
                End If
            Next
            filterWhere = Left(filterWhere, filterWhere.Length - 4)
            filterWhere &= ")"
        End If

        writeDebug("modMain : AddFilters : Output -> " & filterWhere, True)

        Return filterWhere
    End Function
    ''' <summary>
    ''' Returns the seconds since 1970-01-01 00:00 as a Double, keeping fractional seconds;
    ''' 1970-01-02 06:00 gives 108000. DateTime subtraction ignores Kind, so no time zone conversion
    ''' is made.
    ''' </summary>
    Public Function unixTimeStamp(theDate As DateTime)
        Dim startDate As DateTime = theDate
        Dim refDate As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, 0)
        Return (startDate - refDate).TotalSeconds
    End Function

    ''' <summary>
    ''' Prepares text for SQL literals, so that it's "x" becomes it''s ""x"". Whitespace-only input
    ''' ends as an empty string and skips the replacements. If an exception occurs, as with Nothing,
    ''' whose Trim throws, it is logged and the value as it stood at that point is returned.
    ''' </summary>
    Public Function fixString(thisString As String)
        'replace single quotes with double single-quotes.
        'remove characters that cause errors with sqlite
        writeDebug("modMain : fixString -> Started", True)
        writeDebug("modMain : fixString : thisString -> " & thisString, True)
        Try
            thisString = thisString.Trim
            If thisString <> vbNullString Then
                thisString = Replace(thisString, "'", "''")     'Replace single quotes with two single quotes to allow names like O'Farnsworth
                thisString = Replace(thisString, vbNullChar, "")        'Remove null characters from string
                thisString = Replace(thisString, """", """""")  'replace double-quotes with two double-quotation marks
            End If
        Catch ex As Exception
            writeDebug("modMain : fixString : Error -> " & ex.Message, True)
        End Try
        writeDebug("modMain : fixString : modified string -> " & thisString, True)
        Return thisString
    End Function
    ''' <summary>
    ''' Normalizes a date string: trims it, removes dots and turns slashes into dashes, so
    ''' "2021/03/05 10:00" becomes "2021-03-05 10:00". Strings that are empty, start with a negative
    ''' number or fail IsDate are replaced by "1900-01-01 00:00:00". A string that then fails
    ''' IsValidDate is replaced by "1900-01-01 00:00".
    ''' </summary>
    Public Function fixDateTime(theString As String)

        writeDebug("modMain : fixDateTime -> Started", True)
        writeDebug("modMain : fixDateTime : original string -> " & theString, True)

        theString = Trim(theString)
        theString = theString.Replace(".", vbNullString)
        theString = theString.Replace("/", "-")

        writeDebug("modMain : fixDateTime : modified string -> " & theString, True)

        ' Or evaluates all three tests. Val reads only the leading number, so "-1" is rejected
        ' here, while "2021-03-05" gives 2021 and passes this test.
        If theString = vbNullString Or Val(theString) < 0 Or Not IsDate(theString) Then
            writeDebug("modMain : fixDateTime : Invalid String -> " & theString, True)
            theString = "1900-01-01 00:00:00"
        End If

        ' This second check goes through IsValidDate, and its fallback has no seconds part, unlike
        ' the one above.
        If Not IsValidDate(theString) Then
            theString = "1900-01-01 00:00"
        End If

        writeDebug("modMain : fixDateTime : new string -> " & theString, True)
        Return theString
    End Function


End Module
