' Copies every contact from a MicroLog Access log file into the program's contacts table and then
' closes the loading form. The MicroLog file is opened through the form's tempConn, and the
' contacts table is reached through odbcConn. One row of LogDefaultsTable supplies the owner's
' station details for every imported contact. Each HamLogTable row becomes one INSERT whose text
' mixes literal values with ? placeholders, and those placeholders are filled from a list in the
' same order. After each row the progress bars on this form and on frmMain move forward.
Imports System.IO
Imports System.Data.Odbc

Partial Public Class frmLoadDatabase
	Inherits System.Windows.Forms.Form

	Public Sub syncMicroLog()
		Dim tempMyLongitude, tempMyLatitude As String
		Dim tempCount As Integer = 0
		writeDebug("frmLoadDatabase : syncMicroLog -> Started", True)
		writeDebug("frmLoadDatabase : syncMicroLog : Database file -> " & dataFile, True)
		Dim textFile As String
		textFile = Nothing
		lblLogMessage.Text = "Loading MicroLog Database"
		If File.Exists(dataFile) = True Then
			writeDebug("frmLoadDatabase : syncMicroLog : Check if database file exists -> YES", True)
			'Make sure the temp database is empty first
			emptyTempDatabase()
			'load the data
			writeDebug("frmLoadDatabase : syncMicroLog : Load Database file -> " & dataFile, True)
			' The ODBC connection string points the Access driver at dataFile. This connection
			' only reads from the source file.
			tempConn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & dataFile & ";")
			'connect
			tempConn.Open()
			'count the number of records
			writeDebug("frmLoadDatabase : syncMicroLog : Execute countTempRecords", True)
			' recCount sets the maximum of both progress bars and is the divisor for the
			' percentage label. If it is zero the loop body never runs.
			Dim recCount As Integer = CInt(countTempRecords("HamLogTable"))
			ProgressBar1.Minimum = 0
			ProgressBar1.Maximum = recCount
			frmMain.statusPBar.Minimum = 0
			frmMain.statusPBar.Maximum = recCount
			writeDebug("frmLoadDatabase : syncMicroLog : tempCount -> " & recCount.ToString, True)
			'grab the owner callsign to attach it to each record
			writeDebug("frmLoadDatabase : syncMicroLog -> Load 'MY' data", True)
			Dim strMySql As String = "SELECT * FROM LogDefaultsTable"
			Dim cmdMySql As New OdbcCommand(strMySql, tempConn)
			Dim rdrMySql As OdbcDataReader = cmdMySql.ExecuteReader()
			' Only the first defaults row is read. The reader stays open until the end because its
			' MyCall, MyLatitude, MyRig and other items are read again for every contact.
			rdrMySql.Read()
			writeDebug("frmLoadDatabase : syncMicroLog : myCall -> " & rdrMySql.Item("MyCall").ToString, True)
			'before adding records, delete all of the records in the database. this prevents duplicates
			Try
				writeDebug("frmLoadDatabase : syncMicroLog -> delete all existing contacts from temp database", True)
				Dim delCmd = "DELETE * FROM contacts"
				' The DELETE runs against the destination database (odbcConn), not the MicroLog
				' file. If it fails, both the defaults reader and the source connection are closed
				' before the sub exits, so nothing is imported.
				Dim cmdClear As New OdbcCommand(delCmd, odbcConn)
				cmdClear.ExecuteNonQuery()
				cmdClear.Dispose()
			Catch ex As Exception
				writeDebug("frmLoadDatabase : syncMicroLog : Error deleting records -> " & ex.Message, True)
				MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				rdrMySql.Close()
				tempConn.Close()
				Exit Sub
			End Try

			Dim strSql As String = "SELECT * FROM HamLogTable"
			Dim strInsert As String
			strInsert = Nothing
			Dim cmdSQL As New OdbcCommand(strSql, tempConn)
			Dim rdrSql As OdbcDataReader = cmdSQL.ExecuteReader()
			Try
				While rdrSql.Read
					'text values and raw log fields are passed as parameters, in the order of their placeholders
					Dim insertValues As New List(Of Object)
					'create the insert string
					strInsert = "INSERT INTO contacts (COL_CALL,COL_QSO_DATE,COL_TIME_ON,COL_NAME,COL_AGE,COL_EMAIL,COL_WEB,COL_QTH,COL_STATE,COL_CNTY,COL_ARRL_SECT,COL_COUNTRY,COL_CONT,COL_ITUZ," &
					"COL_CQZ,COL_GRIDSQUARE,COL_LAT,COL_LON,COL_IOTA,COL_HEADING,COL_DISTANCE,COL_PFX,COL_TEN_TEN,COL_SAT_NAME,COL_BAND,COL_FREQ,COL_MODE,COL_RST_RCVD,COL_RST_SENT"

					strInsert = strInsert & ",COL_OPERATOR,COL_OWNER_CALLSIGN,COL_MY_LAT,COL_MY_LON,COL_MY_RIG,COL_TX_PWR,COL_STATION_CALLSIGN"
					' ODBC placeholders are positional. Every ? written into strInsert must match
					' the entry at the same position in insertValues, starting here with COL_CALL
					' = HisCall.
					strInsert = strInsert & ")VALUES (?," ' Call
					insertValues.Add(rdrSql.Item("HisCall").ToString.Trim)
					' Date and time come from the same date and time fields. The converted date
					' goes in unquoted, while the time on the next line is wrapped in quotes.
					strInsert = strInsert & convertToAdifDate(rdrSql.Item("UtcQsoDateYmd").ToString.Trim & " " & rdrSql.Item("UtcQsoTimeHm").ToString.Trim) & "," ' QsoDate
					strInsert = strInsert & "'" & convertToAdifTime(rdrSql.Item("UtcQsoDateYmd").ToString.Trim & " " & rdrSql.Item("UtcQsoTimeHm").ToString.Trim) & "',?," ' QsoTime
					insertValues.Add(rdrSql.Item("FirstName").ToString.Trim & " " & rdrSql.Item("LastName").ToString.Trim) ' First Name Last Name
					' These three placeholders take age, email and web. The trailing quote opens a
					' literal, so COL_QTH receives the fixed text QTH.
					strInsert = strInsert & "?,?,?,'" ' OpAge
					insertValues.Add(rdrSql.Item("Age"))
					insertValues.Add(rdrSql.Item("EmailHomeLoc").ToString.Trim) ' OpEmail
					insertValues.Add(rdrSql.Item("Website").ToString.Trim) ' Weblink
					strInsert = strInsert & "QTH" & "',?,?,?,'" ' Qth
					insertValues.Add(rdrSql.Item("StateCodeXmtrLoc").ToString.Trim) ' State
					insertValues.Add(rdrSql.Item("CountyXmtrLoc").ToString.Trim) ' County
					insertValues.Add(rdrSql.Item("ArrlSectCodeXmtrLoc").ToString.Trim) ' ARRL Section
					' After the continent placeholder, COL_ITUZ is written as the literal 0.
					strInsert = strInsert & "COUNTRY" & "',?,0" ' Country ' ITU Zone
					insertValues.Add(fixContinent(rdrSql.Item("ContinentXmtrLoc").ToString.Trim)) ' Continent
					' The CQ zone passes through checkNumber and is inserted unquoted.
					strInsert = strInsert & "," & checkNumber(rdrSql.Item("CqWazZoneXmtrLoc").ToString) & ",?" ' CQ Zone
					insertValues.Add(rdrSql.Item("GridXmtrLoc").ToString.Trim) ' Gridsquare
					'create the latitude string
					tempMyLatitude = rdrSql.Item("LatitudeXmtrLoc").ToString.Trim

					' A trailing S makes the latitude negative and a trailing N is just stripped.
					' For example, "12.5S" becomes -12.5 and "40.2N" becomes 40.2. Val returns 0
					' for text that has no leading number.
					If tempMyLatitude.Length > 1 And tempMyLatitude.ToLower.EndsWith("s") = True Then
						tempMyLatitude = (CDbl(Val(tempMyLatitude.Substring(0, tempMyLatitude.Length - 1))) * -1).ToString.Trim
					ElseIf tempMyLatitude.ToLower.EndsWith("n") = True Then
						tempMyLatitude = tempMyLatitude.Substring(0, tempMyLatitude.Length - 1).Trim
					End If
					' InvariantCulture makes the number use a "." decimal separator, so a comma
					' from a regional culture cannot break the SQL value list.
					strInsert = strInsert & "," & Val(tempMyLatitude).ToString(Globalization.CultureInfo.InvariantCulture) ' latitude

					'create the longitude string
					tempMyLongitude = rdrSql.Item("LongitudeXmtrLoc").ToString.Trim
					' A trailing W gives a negative value and a trailing E is stripped, so "75.1W"
					' becomes -75.1. A value with no suffix is normalised through Val.
					If tempMyLongitude.ToLower.EndsWith("w") = True Then
						tempMyLongitude = (CDbl(Val(tempMyLongitude.Substring(0, tempMyLongitude.Length - 1))) * -1).ToString.Trim
					ElseIf tempMyLongitude.ToLower.EndsWith("e") = True Then
						tempMyLongitude = tempMyLongitude.Substring(0, tempMyLongitude.Length - 1).Trim
					Else
						tempMyLongitude = CStr(Val(tempMyLongitude))
					End If
					strInsert = strInsert & "," & Val(tempMyLongitude).ToString(Globalization.CultureInfo.InvariantCulture) ' longitude

					strInsert = strInsert & ",?"
					insertValues.Add(rdrSql.Item("IotaCodeXmtrLoc").ToString.Trim)
					'deal with the heading
					tempMyLatitude = rdrSql.Item("BearingXmtrLoc").ToString.Trim
					' Any trailing compass letter is removed from the bearing before Val, so
					' "270W" becomes 270.
					If tempMyLatitude.ToLower.EndsWith("w") = True Or tempMyLatitude.ToLower.EndsWith("n") = True Or tempMyLatitude.ToLower.EndsWith("e") = True Or tempMyLatitude.ToLower.EndsWith("s") = True Then
						tempMyLatitude = Val(tempMyLatitude.Substring(0, tempMyLatitude.Length - 1)).ToString.Trim
					Else
						tempMyLatitude = Val(tempMyLatitude).ToString
					End If
					strInsert = strInsert & "," & tempMyLatitude

					' These placeholders take distance and WPX prefix.
					strInsert = strInsert & ",?,?," ' distance
					insertValues.Add(rdrSql.Item("DistanceXmtrLoc"))
					insertValues.Add(rdrSql.Item("WpxPrefixXmtrLoc").ToString.Trim) ' wpx prefix
					' These placeholders take ten-ten number, satellite name and band.
					strInsert = strInsert & "?,?,?," ' tenten number
					insertValues.Add(rdrSql.Item("TenTenNumber"))
					insertValues.Add(rdrSql.Item("SatelliteName").ToString.Trim) ' sat name
					insertValues.Add(rdrSql.Item("QsoBand").ToString.Trim) ' band
					' The frequency is inserted as a literal number, followed by placeholders for
					' mode, RST received and RST sent.
					strInsert = strInsert & Val(rdrSql.Item("QsoFreq")) & ",?,?,?" ' frequency
					insertValues.Add(rdrSql.Item("QsoMode").ToString.Trim) ' mode
					insertValues.Add(rdrSql.Item("ReptHis2Me").ToString.Trim) ' rst_rcvd
					insertValues.Add(rdrSql.Item("ReptMe2him").ToString.Trim) ' rst_sent
					'other items
					strInsert = strInsert & ",?,?," ' operator/owner
					' MyCall fills both COL_OPERATOR and COL_OWNER_CALLSIGN.
					insertValues.Add(rdrMySql.Item("MyCall").ToString)
					insertValues.Add(rdrMySql.Item("MyCall").ToString)
					' Owner latitude and longitude pass through convertMicroLogCoordinate and go
					' in as literals.
					strInsert = strInsert & convertMicroLogCoordinate(rdrMySql.Item("MyLatitude").ToString) & "," ' my lat
					strInsert = strInsert & convertMicroLogCoordinate(rdrMySql.Item("MyLongitude").ToString) & ",?," ' my lon
					insertValues.Add(rdrMySql.Item("MyRig").ToString & " " & rdrMySql.Item("MyAntenna").ToString) ' my rig/antenna
					strInsert = strInsert & fixPower(rdrMySql.Item("MyXmtrPower").ToString) ' my transmit power
					' The station callsign is inserted as a quoted literal after passing through
					' fixString.
					strInsert = strInsert & ",'" & fixString(rdrMySql.Item("MyCall").ToString) & "'" ' Station owner call
					strInsert = strInsert & ")"
					writeDebug("frmLoadDatabase : syncMicroLog : SQL String -> " & strInsert, True)
					tempCount += 1
					Dim cmdInsert As New OdbcCommand(strInsert, odbcConn)
					For Each insertValue As Object In insertValues
						' The parameter name "?" has no effect. Values bind purely by their order
						' in the list.
						cmdInsert.Parameters.AddWithValue("?", insertValue)
					Next
					' If one row fails, a warning with its record number is shown and the loop
					' carries on with the next row.
					Try
						cmdInsert.ExecuteNonQuery()
					Catch ex As Exception
						writeDebug("frmLoadDatabase : syncMicroLog : Error -> " & ex.Message, True)
						MessageBox.Show("Record number: " & tempCount.ToString & "   " & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					End Try
					cmdInsert.Dispose()
					ProgressBar1.Value = tempCount
					frmMain.statusPBar.Value = tempCount
					' For example, 37 of 150 rows gives 24.67, which is shown as 25%.
					lblPercent.Text = Math.Round(CDbl(tempCount / recCount * 100), 0).ToString & "%"
					frmMain.statusRecords.Text = "Records Loaded: " & tempCount.ToString
					' DoEvents lets both forms repaint while the import loop runs.
					Application.DoEvents()
				End While

			Catch ex As Exception
				' An error in reading the source stops the import, but the cleanup below still
				' runs.
				writeDebug("frmLoadDatabase : syncMicroLog : Error -> " & ex.Message, True)
				MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End Try
			'set the progress bar to the maximum just in case
			ProgressBar1.Value = ProgressBar1.Maximum
			frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
			lblPercent.Text = "100%"
			rdrSql.Close()
			rdrMySql.Close()
			tempConn.Close()
			'close the form on completion
			Close()
		Else
			' When the file is missing the event is only logged, and the form stays open.
			writeDebug("frmLoadDatabase : syncMicroLog : Check if database file exists -> NO", True)
		End If
	End Sub

End Class
