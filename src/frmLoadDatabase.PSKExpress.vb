' Copies every contact from a PSK Express SQLite logbook into the ODBC contacts table reached
' through odbcConn, then closes this form. syncPSKExpress first checks that dataFile exists and
' empties the temporary database. It then finds the logbook table in sqlite_master and counts its
' rows to size the progress bars. Next it reads the rows in date_time order and builds one INSERT
' statement per row. Progress is shown both on this form and on frmMain's status bar, and the form
' yields to the UI after each row.
Option Compare Text

Imports System.Data.Odbc
Imports System.Data.SQLite
Imports System.IO

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    '#########################################################################################
    'PSK Express Logbook Database
    '#########################################################################################
    Public Sub syncPSKExpress()
        writeDebug("frmLoadDatabase : syncPSKExpress -> Started", True)
        writeDebug("frmLoadDatabase : syncPSKExpress : Database file -> " & dataFile, True)

        Dim sqlStr As String = Nothing
        Dim cntr As Integer = 0, recCnt As Integer = 0

        lblLogMessage.Text = "Loading PSK Express Database"
        lblLogMessage.Refresh()

        ' A missing file returns at once, so the temporary database is not emptied, the bars are
        ' not filled and the form stays open.
        If File.Exists(dataFile) = False Then
            writeDebug("frmLoadDatabase : syncPSKExpress : Check if database file exists -> NO", True)
            Exit Sub
        End If
        writeDebug("frmLoadDatabase : syncPSKExpress : Check if database file exists -> YES", True)

        'Clear out temporary database
        emptyTempDatabase()

        ' The reader is declared outside the Try so that the Finally block can close it whichever
        ' step fails.
        Dim sqliteDBConnection As New SQLiteConnection
        Dim reader As SQLiteDataReader = Nothing
        Try
            'Open the database file
            writeDebug("LoadDatabase: syncPSKExpress - Connecting to SQLite database", True)
            sqliteDBConnection.ConnectionString = "Data Source=" & dataFile & ";"

            sqliteDBConnection.Open()

            'Figure the table name
            writeDebug("LoadDatabase: syncPSKExpress - Attempting to find table name", True)
            Dim sqliteCmd As SQLiteCommand = sqliteDBConnection.CreateCommand
            ' The logbook table is taken from the first row returned, skipping SQLite's own
            ' sequence table and a query-storage table.
            sqliteCmd.CommandText = "SELECT * FROM sqlite_master WHERE type = 'table' AND tbl_name <> 'sqlite_sequence' AND tbl_name <> 'SQLITEADMIN_QUERIES';"
            reader = sqliteCmd.ExecuteReader()
            reader.Read()
            Dim tableName As String = reader("tbl_name").ToString
            reader.Close()
            sqliteCmd.Dispose()
            writeDebug("LoadDatabase: syncPSKExpress - Table name is " & tableName, True)

            'Get the total number of records
            writeDebug("LoadDatabase: syncPSKExpress - Counting number of records using 'SELECT COUNT(*) AS recCnt FROM " & tableName & "'", True)
            sqliteCmd = sqliteDBConnection.CreateCommand
            ' The table name is quoted as an identifier, with any embedded double quote doubled,
            ' so a name such as Log"1 becomes "Log""1".
            sqliteCmd.CommandText = "SELECT COUNT(*) AS recCnt FROM """ & tableName.Replace("""", """""") & """"
            reader = sqliteCmd.ExecuteReader
            reader.Read()
            ' recCnt sizes both progress bars and is the divisor for the percentage label.
            recCnt = reader("recCnt")
            reader.Close()
            sqliteCmd.Dispose()
            writeDebug("LoadDatabase: syncPSKExpress - Number of records is " & recCnt.ToString, True)

            'Read records from source database
            writeDebug("LoadDatabase: syncPSKExpress - Loading records from source database using SELECT * FROM " & tableName & " ORDER BY date_time", True)
            sqliteCmd = sqliteDBConnection.CreateCommand
            ' Rows come in chronological order, so cntr is the 1-based position of the current
            ' contact in that order.
            sqliteCmd.CommandText = "SELECT * FROM """ & tableName.Replace("""", """""") & """ ORDER BY date_time"
            reader = sqliteCmd.ExecuteReader

            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = recCnt

            'Start progress bar on new database
            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = recCnt

            ' Each source row becomes one INSERT, and its values must follow the 32-column list
            ' below in exactly the same order.
            While reader.Read()
                cntr = cntr + 1

                Dim dtoDate As DateTime = reader("date_time")

                sqlStr = "INSERT INTO contacts (COL_CALL,COL_TIME_ON,COL_NAME,COL_RST_RCVD,COL_RST_SENT,COL_BAND,COL_MODE,COL_COUNTRY,COL_STATE,COL_CNTY,COL_GRIDSQUARE,COL_TEN_TEN,COL_COMMENT,COL_QSL_SENT,COL_QSLSDATE,COL_QSL_RCVD,COL_QSLRDATE,COL_EQSL_QSL_SENT,COL_EQSL_QSLSDATE,COL_EQSL_QSL_RCVD,COL_EQSL_QSLRDATE,COL_LOTW_QSL_SENT,COL_LOTW_QSLSDATE,COL_LOTW_QSL_RCVD,COL_LOTW_QSLRDATE,COL_QSO_DATE,COL_USER_DEFINED_0,COL_USER_DEFINED_1,COL_USER_DEFINED_2,COL_DXCC,COL_TX_PWR,COL_FREQ"
                sqlStr = sqlStr & " ) VALUES ( "

                ' Text values are single-quoted with apostrophes doubled, so O'Brien is written as
                ' 'O''Brien'. date_time feeds both the time-on here and the QSO date further down.
                sqlStr = sqlStr & "'" & Convert.ToString(reader("Callsign")).Trim.Replace("'", "''") & "','" & convertToAdifTime(reader("date_time")) & "'"
                ' Val turns the RST text into an unquoted number, so "599" becomes 599 and blank
                ' or non-numeric text becomes 0.
                sqlStr = sqlStr & ",'" & Convert.ToString(reader("Name")).Trim.Replace("'", "''") & "'," & Val(Convert.ToString(reader("RSTRCV")).Trim) & "," & Val(Convert.ToString(reader("RSTSNT")).Trim) & ",'" & Convert.ToString(reader("Band")).Trim.Replace("'", "''") & "'"
                sqlStr = sqlStr & ",'" & Convert.ToString(reader("Mode")).Trim.Replace("'", "''") & "'"
                ' A blank Country is written as United States, and the same default is used for
                ' the DXCC lookup below.
                If Convert.ToString(reader("Country")).Trim = Nothing Then
                    sqlStr = sqlStr & ",'United States'"
                Else
                    sqlStr = sqlStr & ",'" & Convert.ToString(reader("Country")).Trim.Replace("'", "''") & "'"
                End If
                sqlStr = sqlStr & ",'" & Convert.ToString(reader("State")).Trim.Replace("'", "''") & "','" & Convert.ToString(reader("County")).Trim.Replace("'", "''") & "'"
                ' TenTen and each QSL flag pass through Val, and each flag is then mapped by
                ' convertYesNo before being quoted.
                sqlStr = sqlStr & ",'" & Convert.ToString(reader("Grid")).Trim.Replace("'", "''") & "'," & Val(Convert.ToString(reader("TenTen"))) & ",'" & Convert.ToString(reader("Comments")).Trim.Replace("'", "''") & "','" & convertYesNo(Val(Convert.ToString(reader("QSLSent")).Trim)) & "'"
                ' A null or empty date is written as 0 instead of being converted.
                ' Convert.ToString returns an empty string for DBNull, and VB treats an empty
                ' string as equal to Nothing. The same test is applied to every QSL, eQSL and LoTW
                ' date.
                If Convert.ToString(reader("QSLSentDate")) = Nothing Then
                    sqlStr = sqlStr & ",0"
                Else
                    sqlStr = sqlStr & "," & convertToAdifDate(reader("QSLSentDate"))
                End If
                sqlStr = sqlStr & ",'" & convertYesNo(Val(Convert.ToString(reader("QSLRcvd")))) & "'"
                If Convert.ToString(reader("QSLRcvdDate")) = Nothing Then
                    sqlStr = sqlStr & ",0"
                Else
                    sqlStr = sqlStr & "," & convertToAdifDate(reader("QSLRcvdDate"))
                End If
                sqlStr = sqlStr & ",'" & convertYesNo(Val(Convert.ToString(reader("EQSLSent")))) & "'"
                If Convert.ToString(reader("EQSLSentDate")) = Nothing Then
                    sqlStr = sqlStr & ",0"
                Else
                    sqlStr = sqlStr & "," & convertToAdifDate(reader("EQSLSentDate"))
                End If
                sqlStr = sqlStr & ",'" & convertYesNo(Val(Convert.ToString(reader("EQSLRcvd")))).Trim & "'"
                If Convert.ToString(reader("EQSLRcvdDate")) = Nothing Then
                    sqlStr = sqlStr & ",0"
                Else
                    sqlStr = sqlStr & "," & convertToAdifDate(reader("EQSLRcvdDate"))
                End If

                sqlStr = sqlStr & ",'" & convertYesNo(Val(Convert.ToString(reader("LOTWSent")))) & "'"
                If Convert.ToString(reader("LOTWSentDate")) = Nothing Then
                    sqlStr = sqlStr & ",0"
                Else
                    sqlStr = sqlStr & "," & convertToAdifDate(reader("LOTWSentDate"))
                End If
                sqlStr = sqlStr & ",'" & convertYesNo(Val(Convert.ToString(reader("LOTWRcvd")))) & "'"
                If Convert.ToString(reader("LOTWRcvdDate")) = Nothing Then
                    sqlStr = sqlStr & ",0"
                Else
                    sqlStr = sqlStr & "," & convertToAdifDate(reader("LOTWRcvdDate"))
                End If
                ' VP, EPC and P070 are stored in the three user-defined columns, in that order.
                sqlStr = sqlStr & "," & convertToAdifDate(reader("date_time")) & ",'" & Convert.ToString(reader("VP")).Trim.Replace("'", "''") & "'" & ",'" & Convert.ToString(reader("EPC")).Trim.Replace("'", "''") & "','" & Convert.ToString(reader("P070")).Trim.Replace("'", "''") & "'"
                'Add DXCC value..........................
                If Convert.ToString(reader("Country")).Trim = Nothing Then
                    ' The DXCC value is looked up from the same country text that was written to
                    ' COL_COUNTRY, so the two always agree.
                    sqlStr = sqlStr & "," & getDXCC("United States")
                Else
                    sqlStr = sqlStr & "," & getDXCC(Convert.ToString(reader("Country")).Trim)
                End If
                'Add watts ..............................
                sqlStr = sqlStr & "," & fixPower(0)
                ' Power is always fixPower(0), because no source column is read for it, while the
                ' frequency is derived from the band text.
                sqlStr = sqlStr & "," & bandToFreq("0", reader("Band").Trim)

                sqlStr = sqlStr & ")"

                '.....Save record to temporary database
                Dim cmd As New OdbcCommand(sqlStr, odbcConn)
                ' A failed insert is logged with its SQL and reported with the row number and
                ' Pkey, and the loop then moves on to the next row.
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    writeDebug(ex.Message & vbNewLine & sqlStr, True)
                    MessageBox.Show("Record number: " & cntr.ToString & " Key: " & reader("Pkey").ToString & vbNewLine & ex.Message.ToString, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
                cmd.Dispose()

                'Start progress bar on new database
                frmMain.statusRecords.Text = "Records Loaded: " & cntr.ToString
                ' ProgressBar1 starts at 1, so the first value, cntr = 1, is in range. For
                ' example, row 50 of 200 shows "25%".
                ProgressBar1.Value = cntr
                frmMain.statusPBar.Value = cntr
                lblPercent.Text = (cntr / recCnt * 100).ToString("#") & "%"
                ' DoEvents lets both forms repaint and handle input during a long import.
                Application.DoEvents()
            End While
            reader.Close()
            sqliteCmd.Dispose()
        Catch ex As Exception
            ' An error outside a single insert ends the loop, but rows already inserted remain,
            ' and cntr shows how far the import got.
            writeDebug("LoadDatabase: syncPSKExpress - " & ex.Message & " '" & sqlStr & "'", True)
            MessageBox.Show("Record Number: " & cntr.ToString & vbNewLine & ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This runs whether the import succeeded or failed, so the source file's reader and
            ' connection are always released.
            If reader IsNot Nothing Then reader.Close()
            sqliteDBConnection.Close()
        End Try

        ' Whether the import finished or stopped on an error, the bars are forced to full and the
        ' form closes.
        ProgressBar1.Value = ProgressBar1.Maximum
        frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
        lblPercent.Text = "100%"
        Me.Close()

    End Sub
End Class
