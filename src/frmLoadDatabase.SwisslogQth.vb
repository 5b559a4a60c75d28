' Reads one station-location record from the Swisslog ODBC source through the shared tempConn
' connection and turns it into a comma-separated list of SQL literals for building a statement
' elsewhere. The own-station lookup yields operator, latitude, longitude and locator. The
' other-station lookup joins the DXCC table and yields eleven values in the same order as the
' column list from getSwissLogPQTHSqlFields, so those two functions must change together. On any
' error the message is logged and shown, and Nothing is returned.
Imports System.Data.Odbc

Partial Public Class frmLoadDatabase
    Inherits Form

    Private Function getSwisslogMyQTHSqlValues(ByVal qthID As String)
        writeDebug("frmLoadDatabase : getSwisslogMyQTHSqlValues -> Started", True)
        writeDebug("frmLoadDatabase : getSwisslogMyQTHSqlValues : qthID -> " & qthID, True)

        Dim thisMyQTH As String = Nothing
        Dim strSql As String = Nothing

        Try
            ' ODBC binds the ? placeholder by position, so the parameter name given below plays no
            ' part in matching.
            strSql = "SELECT * FROM MYQTH WHERE MY_QTHID = ?"
            writeDebug("frmLoadDatabase : getSwisslogMyQTHSqlValues : strSql -> " & strSql, True)
            Dim cmd As OdbcCommand = New OdbcCommand(strSql, tempConn)
            cmd.Parameters.AddWithValue("qthID", qthID)
            Using dr As OdbcDataReader = cmd.ExecuteReader()

            ' The result of Read is not checked. If no row matches, the field reads below throw,
            ' and the catch leaves the result as Nothing.
            dr.Read()

            ' Each value goes through fixString and is wrapped in single quotes, giving four
            ' quoted literals such as 'a','b','c','d'.
            thisMyQTH = "'" & fixString(dr("MY_OPERATOR").ToString()) & "','" & fixString(dr("MY_LATITUDE").ToString()) & "','" & fixString(dr("MY_LONGITUDE").ToString()) & "','" & fixString(dr("MY_QTHLOCATOR").ToString()) & "'"

            dr.Close()
            End Using
        Catch ex As Exception
            writeDebug("frmLoadDatabase : getSwisslogMyQTHSqlValues : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        writeDebug("frmLoadDatabase : getSwisslogMyQTHSqlValues : thisQTH -> " & thisMyQTH, True)

        Return thisMyQTH
    End Function

    Private Function getSwissLogPQTHSqlFields()
        writeDebug("frmLoadDatabase : getSwissLogPQTHSqlFields -> Started", True)

        ' These eleven column names line up one for one with the values that
        ' getSwisslogPQTHSqlValues builds, from P_REGION through to the country name.
        Dim thisFields As String = "COL_STATE,COL_CNTY,COL_CONT,COL_PFX,COL_CQZ"
        thisFields &= ",COL_ITUZ,COL_LAT,COL_LON,COL_GRIDSQUARE,COL_DXCC,COL_COUNTRY"

        writeDebug("frmLoadDatabse : getSwissLogPQTHSqlFields : thisFields -> " & thisFields, True)

        Return thisFields
    End Function

    Private Function getSwisslogPQTHSqlValues(ByVal qthID As String)
        writeDebug("frmLoadDatabase : getSwisslogPQTHSqlValues -> Started", True)
        writeDebug("frmLoadDatabase : getSwisslogPQTHSqlValues : qthID -> " & qthID, True)

        Dim thisPQTH As String = Nothing
        Dim strSql As String = Nothing
        Dim thisDXCC As String = Nothing

        Try
            ' The join matches the record's P_DXCC abbreviation to a DXCC_Tab row so that its
            ' DXCC_CODE can be read.
            strSql = "SELECT * FROM PQTH AS a INNER JOIN DXCC_Tab AS b ON b.DXCC_ABBR = a.P_DXCC WHERE a.P_QTHID = ?"
            writeDebug("frmLoadDatabase : getSwisslogPQTHSqlValues : strSql -> " & strSql, True)
            Dim cmd As OdbcCommand = New OdbcCommand(strSql, tempConn)
            cmd.Parameters.AddWithValue("qthID", qthID)
            Using dr As OdbcDataReader = cmd.ExecuteReader()

            dr.Read()

            thisDXCC = dr("DXCC_CODE").ToString()

            thisPQTH = "'" & fixString(dr("P_REGION").ToString()) & "','" & fixString(dr("P_SUB_REGION").ToString()) & "','" & fixString(dr("P_CONTINENT").ToString()) & "'"
            ' The two zone values are left unquoted after numbersOnly, so they go in as numeric
            ' literals.
            thisPQTH &= ",'" & fixString(dr("P_WPX").ToString()) & "'," & numbersOnly(dr("P_WAZ").ToString()) & "," & numbersOnly(dr("P_ITU").ToString())
            thisPQTH &= ",'" & fixString(dr("P_LATITUDE").ToString()) & "','" & fixString(dr("P_LONGITUDE").ToString()) & "','" & fixString(dr("P_QTHLOCATOR").ToString()) & "'"
            ' The country name is looked up from the DXCC code through getCountry, not read from
            ' the joined row.
            thisPQTH &= ",'" & fixString(thisDXCC) & "','" & fixString(getCountry(thisDXCC)) & "'"

            dr.Close()
            End Using
        Catch ex As Exception
            writeDebug("frmLoadDatabase : getSwisslogPQTHSqlValues : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        writeDebug("frmLoadDatabase : getSwisslogPQTHSqlValues : thisQTH -> " & thisPQTH, True)

        Return thisPQTH
    End Function
End Class
