' Handles the main window's menu and toolbar commands: opening award views as MDI children,
' exporting CSV, printing, uploading or clearing the debug log, backing up the data folder, and
' toggling or editing used lists. Each award-view handler points printDataGridView at that view's
' grid, and both the displayed-fields CSV export and the print pipeline read whichever grid was
' chosen last. Printing runs as BeginPrint, which resets the shared row, page and width fields,
' then repeated PrintPage calls that advance them and draw through printGridLine. Option Compare
' Text makes every = and <> between strings here ignore case, so the backup's extension and
' file-name tests match any capitalisation.
Option Compare Text

Imports System.Net
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Packaging

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " CSV Generation for Display list "

    ''' <summary>
    ''' Writes every field of the records the last award run listed, one loadCSVData line each,
    ''' under a header naming the fields in loadCSVData's order.
    ''' </summary>
    Private Sub CSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSVToolStripMenuItem.Click
        writeDebug("frmMain : CSVToolStripMenuItem_Click -> Started", True)
        ' Header text only; nothing here pairs a name with a value, so adding, removing or
        ' reordering a name without the same change to loadCSVData's output shifts every column
        ' under the wrong heading.
        Const csvFields As String = "CALL,ADDRESS,AGE,A_INDEX,ANT_AZ,ANT_EL,ANT_PATH,ARRL_SECT,BAND,BAND_RX,CHECK,CLASS,CNTY,COMMENT,CONT,CONTACTED_OP,CONTEST_ID," &
            "COUNTRY,CQZ,DISTANCE,DXCC,EMAIL,EQ_CALL,EQSL_QSLRDATE,EQSL_QSLSDATE,EQSL_QSL_RCVD,EQSL_QSL_SENT,EQSL_STATUS,FISTS,FISTS_CC,FORCE_INIT,FREQ,FREQ_RX," &
            "GRIDSQUARE,HEADING,IOTA,ITUZ,K_INDEX,LAT,LON,LOTW_QSLRDATE,LOTW_QSLSDATE,LOTW_QSL_RCVD,LOTW_QSL_SENT,LOTW_STATUS,MAX_BURSTS,MODE,MS_SHOWER,MY_CITY," &
            "MY_CNTY,MY_COUNTRY,MY_CQ_ZONE,MY_FISTS,MY_GRIDSQUARE,MY_IOTA,MY_ITU_ZONE,MY_LAT,MY_LON,MY_NAME,MY_POSTAL_CODE,MY_RIG,MY_SIG,MY_SIG_INFO,MY_STATE," &
            "MY_STREET,NAME,NOTES,NR_BURSTS,NR_PINGS,OPERATOR,OWNER_CALLSIGN,PFX,PRECEDENCE,PROP_MODE,PUBLIC_KEY,QSLMSG,QSLRDATE,QSLSDATE,QSL_RCVD,QSL_RCVD_VIA," &
            "QSL_SENT,QSL_SENT_VIA,QSL_VIA,QSO_COMPLETE,QSO_DATE,QSO_RANDOM,QTH,RIG,RST_RCVD,RST_SENT,RX_PWR,SAT_MODE,SAT_NAME,SFI,SIG,SIG_INFO,SKCC,SRX," &
            "SRX_STRING,STATE,STATION_CALLSIGN,STX,STX_STRING,SWL,TEN_TEN,TIME_OFF,TIME_ON,TX_PWR,WEB"
        Dim saveFileDialog1 As New SaveFileDialog
        saveFileDialog1.Filter = "CSV Files (*.csv)|*.csv|All files(*.*)|*.*"
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            writeDebug("frmMain : CSVToolStripMenuItem_Click : File -> " & saveFileDialog1.FileName, True)
            Cursor.Current = Cursors.WaitCursor
            ' quote is either a double-quote character or empty, so the same header code serves
            ' both the quoted and unquoted setting.
            Dim quote As String = If(csvExportQuotes, Chr(34), "")
            ' OpenFile creates the chosen file or replaces its contents; the Using block closes
            ' the stream before the success notice is shown.
            Using sw As New StreamWriter(saveFileDialog1.OpenFile())
                ' The Split/Join pair swaps each comma for closing quote, delimiter and opening
                ' quote. With quotes on and a delimiter of ";" the header reads
                ' "CALL";"ADDRESS";...;"WEB" plus CRLF; with quotes off it reads
                ' CALL;ADDRESS;...;WEB.
                If exportCSVHeaders Then sw.Write(quote & Join(Split(csvFields, ","), quote & csvExportDelimiter & quote) & quote & vbCrLf)
                ' The same records, walked the same way, as the ADIF export.
                Dim recordIds As String() = Split(ADIFRecords, "|")
                ' The loop stops one short of the last piece, so only pieces followed by a "|" are
                ' written: "a|b|" splits into a, b and an empty piece, UBound is 2, and the loop
                ' writes a and b.
                For i As Integer = 0 To UBound(recordIds) - 1
                    ' Nothing is written between records here, so each line ending comes from the
                    ' text loadCSVData returns.
                    sw.Write(loadCSVData(recordIds(i)))
                Next
                Cursor.Current = Cursors.Arrow
            End Using
            MessageBox.Show(Path.GetFileName(saveFileDialog1.FileName) & " has been created", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        writeDebug("frmMain : CSVToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Writes the grid currently held in printDataGridView, header texts and cell values as stored,
    ''' to a chosen file. Columns follow the Columns collection's index order, not the order the
    ''' user may have dragged them into on screen. Any exception during writing is shown, and the
    ''' success notice is then skipped.
    ''' </summary>
    Private Sub CSVDisplayedFieldsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSVDisplayedFieldsToolStripMenuItem.Click
        writeDebug("frmMain : CSVDisplayedFieldsToolStripMenuItem_Click -> Started", True)
        ' Output starts as Nothing; &= treats that as empty text, so the first append needs no
        ' special case.
        Dim Output As String = Nothing
        Dim saveFileDialog1 As New SaveFileDialog
        saveFileDialog1.Filter = "CSV Files (*.csv)|*.csv|All files(*.*)|*.*"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            writeDebug("frmMain : CSVDisplayedFieldsToolStripMenuItem_Click : File -> " & saveFileDialog1.FileName, True)
            Cursor.Current = Cursors.WaitCursor
            Try
                Using sw As New StreamWriter(saveFileDialog1.OpenFile())
                    If exportCSVHeaders = True Then
                        writeDebug("frmMain : CSVDisplayedFieldsToolStripMenuItem_Click : exportCSVHeaders -> " & exportCSVHeaders.ToString, True)
                        ' Each header is followed by closing quote, delimiter and the next opening
                        ' quote, which leaves one delimiter and one stray opening quote after the
                        ' last header.
                        If csvExportQuotes = True Then Output &= Chr(34)
                        For Each dRow As DataGridViewColumn In printDataGridView.Columns
                            Output &= dRow.HeaderText
                            If csvExportQuotes = True Then Output &= Chr(34)
                            Output &= csvExportDelimiter
                            If csvExportQuotes = True Then Output &= Chr(34)
                        Next
                        ' Cuts that leftover tail. Headers A and B, delimiter "," with quotes: the
                        ' loop builds "A","B"," and removing 1 + 1 characters leaves "A","B"
                        ' before CRLF is added.
                        Output = Output.Substring(0, Output.Length - Len(csvExportDelimiter) - If(csvExportQuotes = True, 1, 0)) & vbCrLf
                        sw.Write(Output)
                        writeDebug("frmMain : CSVDisplayedFieldsToolStripMenuItem_Click : Header Output -> " & Output, True)
                    End If
                    ' The grid's blank new-row line, on grids that have one, is left out.
                    For rowCount As Integer = 0 To printDataGridView.RowCount - 1
                        If printDataGridView.Rows(rowCount).IsNewRow Then Continue For
                        ' Reset per row so the previous row's text is not carried over.
                        Output = Nothing
                        For colCount As Integer = 0 To printDataGridView.ColumnCount - 1
                            ' The first cell gets only an opening quote; every later cell is
                            ' preceded by the delimiter, so no trailing delimiter needs trimming.
                            ' Cells 7 and empty with ";" and quotes give "7";"".
                            If colCount = 0 Then
                                If csvExportQuotes = True Then Output &= Chr(34)
                            Else
                                Output &= csvExportDelimiter
                                If csvExportQuotes = True Then Output &= Chr(34)
                            End If
                            ' Appending "" turns a Nothing cell value into empty text and converts
                            ' other values to their string form.
                            Output &= printDataGridView(colCount, rowCount).Value & ""
                            If csvExportQuotes = True Then Output &= Chr(34)
                        Next
                        Output &= vbCrLf
                        sw.Write(Output)
                    Next
                End Using

            Catch ex As Exception
                ' Logs the failure, shows it, restores the cursor and leaves before the success
                ' notice; the Using block has already closed the file.
                writeDebug("frmMain : CSVDisplayedFieldsTooStripMenuItem_Click : Error -> " & ex.Message, True)
                MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Cursors.Arrow
                Exit Sub
            End Try
            Cursor.Current = Cursors.Arrow
            MessageBox.Show(Path.GetFileName(saveFileDialog1.FileName) & " has been created", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        writeDebug("frmMain : CSVDisplayedFieldsTooStripMenuItem_Click -> Complete", True)
    End Sub


#End Region

#Region " 10-10 International "

    ''' <summary>
    ''' Flips the check mark itself and stores the new state, so the registry value always matches
    ''' what the menu shows after the click.
    ''' </summary>
    Private Sub TenTenIgnoreUsedListsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenTenIgnoreUsedListsToolStripMenuItem.Click
        writeDebug("frmMain: TenTenIgnoreUsedListsToolStripMenuItem_Click -> Started", True)
        If TenTenIgnoreUsedListsToolStripMenuItem.Checked = True Then
            TenTenIgnoreUsedListsToolStripMenuItem.Checked = False
        Else
            TenTenIgnoreUsedListsToolStripMenuItem.Checked = True
        End If
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "10-10 Ignore Used", TenTenIgnoreUsedListsToolStripMenuItem.Checked)
        writeDebug("frmMain: TenTenIgnoreUsedListsToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Acts only when the 10-10 grid has more than one row and showUsedList is False, and then only
    ''' after the user confirms; otherwise nothing is added. A grid with exactly one row does
    ''' nothing.
    ''' </summary>
    Private Sub TenTenAddtoUsedListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenTenAddtoUsedListToolStripMenuItem.Click
        writeDebug("frmMain : TenTenAddtoUsedListToolStripMenuItem_Click -> Started", True)
        writeDebug("frmMain : TenTenAddtoUsedListToolStripMenuItem_Click : Checking for 10-10 Entries in Datagrid", True)
        If frm1010.DataGridView1.Rows.Count > 1 Then
            writeDebug("frmMain : TenTenAddtoUsedListToolStripMenuItem_Click : Checking for showUsedList -> " & showUsedList.ToString, True)
            If showUsedList = False Then
                If MsgBox("Add the displayed records to the used list?", MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                    frm1010.addToUsed()
                End If
                writeDebug("frmMain : TenTenAddtoUsedListToolStripMenuItem_Click -> Complete", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Public so other code can open the used list the same way. printForm is set before
    ''' ViewUsedList runs and printDataGridView after it, so printing and the displayed-fields
    ''' export then use the 10-10 grid.
    ''' </summary>
    Public Sub TenTenViewUsedListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenTenViewUsedListToolStripMenuItem.Click
        writeDebug("frmMain : TenTenViewUsedListToolStripMenuItem_Click -> Started", True)
        printForm = frm1010
        frm1010.ViewUsedList()
        printDataGridView = frm1010.DataGridView1
        writeDebug("frmMain : TenTenViewUsedListToolStripMenuItem_Click -> Complete", True)
    End Sub

#End Region

#Region " From Menu "

    ''' <summary>
    ''' The import form is shown inside this window after hideAllForms; print targets are left
    ''' unchanged.
    ''' </summary>
    Private Sub ImportAwardTrackerV1xFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportAwardTrackerV1xFilesToolStripMenuItem.Click
        writeDebug("frmMain : ImportAwardTrackerV1xFilesToolStripMenuItem_Click -> Started", True)
        hideAllForms()
        frmImport.MdiParent = Me
        frmImport.Show()
        writeDebug("frmMain : ImportAwardTrackerV1xFilesToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Serves both the menu item and the toolbar button. The print targets are set before
    ''' hideAllForms runs.
    ''' </summary>
    Private Sub EPCClubToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EPCClubToolStripMenuItem.Click, ToolEPC.Click
        writeDebug("frmMain : EPCClubToolStripMenuItem_Click -> Started", True)
        printForm = frmEPC
        printDataGridView = frmEPC.DataGridView1
        hideAllForms()
        frmEPC.MdiParent = Me
        frmEPC.Show()
        writeDebug("frmMain : EPCClubToolStripMenuItem_Click -> Complete", True)
    End Sub


    ''' <summary>
    ''' Toolbar entry for RAC; unlike RACToolStripMenuItem_Click it updates printDataGridView but
    ''' leaves printForm as it was.
    ''' </summary>
    Private Sub ToolRAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolRAC.Click
        writeDebug("frmMain : ToolRAC_Click -> Started", True)
        hideAllForms()
        printDataGridView = frmRAC.DataGridView1
        frmRAC.MdiParent = Me
        frmRAC.Show()
        writeDebug("frmMain : ToolRAC_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' updateToExecute is set before the modal dialog opens, so it holds "updateSupportFiles" for
    ''' as long as frmDownload runs.
    ''' </summary>
    Public Sub UpdateSupportFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateSupportFilesToolStripMenuItem.Click
        writeDebug("frmMain : UpdateSupportFilesToolStripMenuItem_Click -> Started", True)
        updateToExecute = "updateSupportFiles"
        frmDownload.ShowDialog()
        writeDebug("frmMain : UpdateSupportFilesToolStripMenuItem_Click -> Complete", True)
    End Sub

    Private Sub RACToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RACToolStripMenuItem.Click
        writeDebug("frmMain : RACToolStripMenuItem_Click -> Started", True)
        printForm = frmRAC
        printDataGridView = frmRAC.DataGridView1
        hideAllForms()
        frmRAC.MdiParent = Me
        frmRAC.Show()
        writeDebug("frmMain : RACToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Appends the registry settings and the user's call sign and email to the local debug log,
    ''' then posts the whole log as a multipart/form-data upload to a URL read from the registry and
    ''' shows the server's reply.
    ''' </summary>
    Private Sub UploadDebugLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadDebugLogToolStripMenuItem.Click
        writeDebug("frmMain : UploadDebugLogToolStripMenuItem -> Clicked", True)
        ' A string compared = Nothing is also true for an empty string, so both values must be
        ' non-empty; either one missing logs, warns and stops before anything is written.
        If appDebugCall = Nothing Or appDebugEmail = Nothing Then
            writeDebug("frmMain : UploadDebugLogToolStripMenuItem_Click : Error -> Email address or call sign not set in configuration.", True)
            MessageBox.Show("You must enter your Callsign and Email address in the debug configuration", "Award Tracker - Warning!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Try

            Dim source As String = dataPath & "\debug.log"

            ' The upload address comes from a registry value under the application's key, read
            ' through ReadRegValue with sErr.
            Dim uploadUrl As String = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Debug Log Upload", sErr)
            ' GetRandomFileName gives a random short name, used as the multipart boundary so it is
            ' unlikely to appear inside the log text.
            Dim boundary As String = Path.GetRandomFileName()

            Dim headerBuilder As New System.Text.StringBuilder()

            ' Opened in append mode, so the settings dump and user lines are added to the end of
            ' the log and remain there after the upload.
            Dim sw As New IO.StreamWriter(dataPath & "\debug.log", True)
            sw.Write(readRegistrySettings)
            sw.Write(vbCrLf & vbCrLf & "=====================================================================================")
            sw.Write(vbCrLf & "USER-CALL:" & appDebugCall)
            sw.Write(vbCrLf & "USER-EMAIL:" & appDebugEmail)
            sw.Close()

            ' Part header: "--boundary", the Content-Disposition line naming form field userfile
            ' and filename debug.log, the content type, then a blank line before the file bytes.
            headerBuilder.AppendLine("--" & boundary)
            headerBuilder.Append("Content-Disposition: form-data; name=" & Chr(34) & "userfile" & Chr(34) & ";")
            headerBuilder.AppendFormat("filename=" & Chr(34) & "{0}" & Chr(34), Path.GetFileName(source))
            headerBuilder.AppendLine()
            headerBuilder.AppendLine("Content-Type: application/octet-stream")
            headerBuilder.AppendLine()

            Dim headerbytes As Byte() = System.Text.Encoding.UTF8.GetBytes(headerBuilder.ToString())
            ' The closing boundary carries a trailing "--", marking the end of the multipart body.
            Dim trailingbytes As Byte() = System.Text.Encoding.ASCII.GetBytes(vbCrLf & "--" & boundary & "--" & vbCrLf)

            Dim req As HttpWebRequest = WebRequest.Create(uploadUrl)

            req.UserAgent = "AwardTracker"
            req.ContentType = "multipart/form-data; boundary=" + boundary
            ' ContentLength must equal the bytes written below exactly. The file length is read
            ' after the append above, so it matches what ReadAllBytes returns; a mismatch makes
            ' the request fail.
            req.ContentLength = headerbytes.Length + New FileInfo(source).Length _
                        + trailingbytes.Length
            req.Method = "POST"
            ' Sends the body at once instead of first waiting for a 100-Continue reply from the
            ' server.
            req.ServicePoint.Expect100Continue = False

            Dim reqStream As Stream = req.GetRequestStream()
            reqStream.Write(headerbytes, 0, headerbytes.Length)

            Dim newfileBytes() As Byte = My.Computer.FileSystem.ReadAllBytes(source)

            reqStream.Write(newfileBytes, 0, newfileBytes.Length)
            reqStream.Write(trailingbytes, 0, trailingbytes.Length)
            reqStream.Close()

            ' A non-success HTTP status makes GetResponse throw a WebException, which lands in the
            ' Catch below.
            Dim resp As Stream = CType(req.GetResponse(), HttpWebResponse).GetResponseStream()

            ' The buffer holds 80001 bytes and a single Read call fills at most 80000 of them, so
            ' the message shows only what that one read returned.
            Dim b(80000) As Byte

            resp.Read(b, 0, 80000)

            Dim html As String = System.Text.Encoding.ASCII.GetChars(b)

            MessageBox.Show(html, "Award Tracker - Server Message", MessageBoxButtons.OK, MessageBoxIcon.None)


        Catch ex As Exception
            ' Any failure while writing the log, connecting, sending or reading the reply ends
            ' here as a warning; nothing is rethrown.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ToolARRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolARRL.Click
        writeDebug("frmMain : ToolARRL_Click -> Started", True)
        writeDebug("frmMain : ToolARRL_Click : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmARRL.DataGridView1
        frmARRL.MdiParent = Me
        frmARRL.Show()
        writeDebug("frmMain : ToolARRL_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Deletes debug.log from dataPath when present. The success notice also appears when there was
    ''' no log to delete; a failed delete logs, shows an error and skips it.
    ''' </summary>
    Private Sub ClearDebugLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearDebugLogToolStripMenuItem.Click
        writeDebug("frmMain : ClearDebugLogToolStripMenuItem_Click -> Started", True)
        If File.Exists(dataPath & "\debug.log") Then
            Try
                File.Delete(dataPath & "\debug.log")
                writeDebug("frmMain : ClearDebugLogToolStripMenuItem_Click : Delete debug.log -> OK", True)
            Catch ex As Exception
                writeDebug("frmMain : ClearDebugLogToolStripMenuItem_Click : Error -> " & ex.Message, True)
                MessageBox.Show("Unable to clear the debug log", "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        End If
        MessageBox.Show("Debug log has been cleared", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        writeDebug("frmMain : ClearDebugLogToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Serves both the CQ toolbar button and the CQ menu item.
    ''' </summary>
    Private Sub ToolCQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolCQ.Click, CQToolStripMenuItem.Click
        writeDebug("frmMain : ToolCQ_Click -> Started", True)
        writeDebug("frmMain : ToolCQ_Click : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmCQ.DataGridView1
        frmCQ.MdiParent = Me
        frmCQ.Show()
        writeDebug("frmMain : ToolCQ_Click -> Complete", True)
    End Sub

    Private Sub toolIOTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolIOTA.Click
        writeDebug("frmMain : toolIOTA_Click -> Started", True)
        writeDebug("frmMain : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmIOTA.DataGridView1
        frmIOTA.MdiParent = Me
        frmIOTA.Show()
        writeDebug("frmMain : toolIOTA_Click -> Completed", True)
    End Sub

    ''' <summary>
    ''' Delegates to the toolbar handler, so both handlers' start and end lines appear in the debug
    ''' log.
    ''' </summary>
    Private Sub ARRLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ARRLToolStripMenuItem.Click
        writeDebug("frmMain : ARRLToolStripMenuItem_Click -> Started", True)
        ToolARRL_Click(sender, e)
        writeDebug("frmMain : ARRLToolStripMenuItem_Click -> Completed", True)
    End Sub

    ''' <summary>
    ''' Delegates to the IOTA toolbar handler.
    ''' </summary>
    Private Sub IOTAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IOTAToolStripMenuItem.Click
        writeDebug("frmMain : IOTAToolStripMenuItem_Click -> Started", True)
        toolIOTA_Click(sender, e)
        writeDebug("frmMain : IOTAToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Returns a String, typed as Object, listing name = value lines for the application's registry
    ''' key and then for each direct subkey under a "****" line with its full path. Only one level
    ''' of subkeys is read.
    ''' </summary>
    Private Function readRegistrySettings() As Object
        Dim Output As String = ("=======================================================" & vbCrLf)
        Output &= (" Application Settings " & vbCrLf)
        Output &= ("=======================================================" & vbCrLf)
        Dim key As Microsoft.Win32.RegistryKey
        key = Registry.CurrentUser.OpenSubKey("Software\TELRENO\Award Tracker")
        Dim Root As TreeNode = New TreeNode(key.Name)
        ' If reading a root value throws, the rest of the root's values are skipped silently, but
        ' the subkeys below are still listed.
        Try
            For Each value As String In key.GetValueNames
                Output &= (value & " = " & key.GetValue(value) & vbCrLf)
            Next
        Catch ex As Exception

        End Try

        For Each subkey As String In key.GetSubKeyNames
            ' ToLower makes the "award urls" test case-insensitive; Option Compare Text does not
            ' affect EndsWith. Subkeys whose name ends that way are left out of the dump.
            If Not subkey.ToLower.EndsWith("award urls") Then
                Try
                    Dim child As Microsoft.Win32.RegistryKey
                    ' Opened with ExecuteKey rights, which allow reading values and subkey names.
                    child = key.OpenSubKey(subkey, RegistryKeyPermissionCheck.Default, System.Security.AccessControl.RegistryRights.ExecuteKey)
                    Output &= (" **** " & child.Name & vbCrLf)

                    For Each value As String In child.GetValueNames
                        Output &= (value & " = " & child.GetValue(value) & vbCrLf)
                    Next
                Catch ex As Exception
                End Try

            End If

        Next
        Return Output

    End Function

#End Region

#Region " Manual "

    ''' <summary>
    ''' The manual's URL is read from the registry into the browser form's address box, and
    ''' navigation uses that box's text.
    ''' </summary>
    Private Sub OnlineManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnlineManualToolStripMenuItem.Click
        frmWebBrowser.textUrl.Text = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Online Manual", sErr)
        frmWebBrowser.WebBrowser1.Navigate(frmWebBrowser.textUrl.Text)
        frmWebBrowser.Show()
    End Sub

#End Region

#Region " Summits on the Air "

    ''' <summary>
    ''' The SOTA grid becomes the target for printing and the displayed-fields export.
    ''' </summary>
    Private Sub toolSOTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolSOTA.Click
        writeDebug("frmMain : toolSOTA -> Clicked", True)
        writeDebug("frmMain : toolSOTA_Click : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmSOTA.DataGridView1
        frmSOTA.MdiParent = Me
        frmSOTA.Show()
    End Sub

    ''' <summary>
    ''' Menu entry for SOTA; delegates to the toolbar handler.
    ''' </summary>
    Private Sub SOTAAwardsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SOTAAwardsToolStripMenuItem.Click
        toolSOTA_Click(sender, e)
    End Sub

#End Region

#Region " County Hunter "

    ''' <summary>
    ''' Menu entry for County Hunter; delegates to the toolbar handler.
    ''' </summary>
    Private Sub CountyHunterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CountyHunterToolStripMenuItem.Click
        toolCountyHunter_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The County Hunter grid becomes the target for printing and the displayed-fields export.
    ''' </summary>
    Private Sub toolCountyHunter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolCountyHunter.Click
        writeDebug("frmMain : toolCountyHunter -> Clicked", True)

        writeDebug("frmMain : toolCountyHunter_Click : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmCountyHunter.DataGridView1
        frmCountyHunter.MdiParent = Me
        frmCountyHunter.Show()

    End Sub

#End Region

#Region " Search Queries "
    ''' <summary>
    ''' The search grid becomes the target for printing and the displayed-fields export.
    ''' </summary>
    Private Sub ToolSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolSearch.Click
        writeDebug("frmMain : ToolSearch -> Clicked", True)
        writeDebug("frmMain : ToolSearch_Click : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmSearch.DataGridView1
        frmSearch.MdiParent = Me
        frmSearch.Show()
    End Sub

    ''' <summary>
    ''' Menu entry for database search; delegates to the toolbar handler.
    ''' </summary>
    Private Sub DatabaseSearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseSearchToolStripMenuItem.Click
        ToolSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enabled while frmSearch or frmSearchQueries is open; saves the query that form shows.
    ''' </summary>
    Private Sub SaveSearchQueryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSearchQueryToolStripMenuItem.Click
        writeDebug("frmMain : SaveSearchQueryToolStripMenuItem -> Clicked", True)
        ' The query editor is checked first: while it is visible its query text and selected
        ' saved-query name go to the save dialog; otherwise frmSearch saves its own search.
        If frmSearchQueries.Visible Then
            dialogSearchSave.setSearchSaveOptions(frmSearchQueries.textQuery.Text, frmSearchQueries.cmbSavedQueries.Text)
            dialogSearchSave.ShowDialog()
        Else
            frmSearch.saveSearch()
        End If
    End Sub

    ''' <summary>
    ''' Opens the query editor inside this window; printDataGridView is left as it was.
    ''' </summary>
    Private Sub EditSearchQueriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSearchQueriesToolStripMenuItem.Click
        writeDebug("frmMain : EditSearchQueriesToolStripMenuItem -> Clicked", True)
        writeDebug("frmMain : EditSearchQueriesToolStripMenuItem : Execute -> hideAllForms", True)
        hideAllForms()
        frmSearchQueries.MdiParent = Me
        frmSearchQueries.Show()

    End Sub
#End Region

#Region " Asian African Conference "

    ''' <summary>
    ''' Toolbar entry for AAC; the menu handler below runs the same steps.
    ''' </summary>
    Private Sub toolAAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolAAC.Click
        writeDebug("frmMain : toolAAC -> Clicked", True)
        writeDebug("frmMain : toolAAC_Click : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmAAC.DataGridView1
        frmAAC.MdiParent = Me
        frmAAC.Show()
    End Sub

    ''' <summary>
    ''' Menu entry for AAC; repeats the toolbar handler's steps rather than calling it.
    ''' </summary>
    Private Sub AsianAfricanConferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsianAfricanConferenceToolStripMenuItem.Click
        writeDebug("frmMain : AsianAfricanConferenceToolStripMenuItem -> Clicked", True)
        writeDebug("frmMain : AsianAfricanConferenceToolStripMenuItem_Cick : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmAAC.DataGridView1
        frmAAC.MdiParent = Me
        frmAAC.Show()
    End Sub

    ''' <summary>
    ''' Unlike the 10-10 command, this adds without a confirmation prompt and without checking the
    ''' grid's row count; it only refuses while showUsedList is True.
    ''' </summary>
    Private Sub AACAddToUsedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AACAddToUsedToolStripMenuItem.Click
        writeDebug("frmMain : AACAddToUsedToolStripMenuItem_Click -> Started", True)
        If showUsedList = True Then Exit Sub
        frmAAC.addToUsed()
        writeDebug("frmMain : AACAddToUsedToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Leaves printDataGridView and printForm as they were, unlike the 10-10 used-list view.
    ''' </summary>
    Private Sub AACViewUsedListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AACViewUsedListToolStripMenuItem.Click
        writeDebug("frmMain : AACViewUsedListToolStripMenuItem_Click -> Started", True)
        frmAAC.ViewUsedList()
        writeDebug("frmMain : AACViewUsedListToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Same toggle-then-store pattern as the 10-10 option, under its own registry value name.
    ''' </summary>
    Private Sub AACIgnoreUsedListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AACIgnoreUsedListToolStripMenuItem.Click
        writeDebug("frmMain: AACIgnoreUsedListToolStripMenuItem_Click -> Started", True)
        If AACIgnoreUsedListToolStripMenuItem.Checked = True Then
            AACIgnoreUsedListToolStripMenuItem.Checked = False
            writeDebug("frmMain: AACIgnoreUsedListToolStripMenuItem.Checked -> False", True)
        Else
            AACIgnoreUsedListToolStripMenuItem.Checked = True
            writeDebug("frmMain: AACIgnoreUsedListToolStripMenuItem.Checked -> True", True)
        End If
        WriteToRegistry(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "AAC Ignore Used", AACIgnoreUsedListToolStripMenuItem.Checked)
        writeDebug("frmMain: AACIgnoreUsedListToolStripMenuItem_Click -> Complete", True)
    End Sub

#End Region

#Region " Worked All Provinces "

    ''' <summary>
    ''' The WAP grid becomes the target for printing and the displayed-fields export.
    ''' </summary>
    Private Sub toolWAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolWAP.Click
        writeDebug("frmMain : toolWAP_Click -> Started", True)
        writeDebug("frmMain : toolWAP_Click : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmWAP.DataGridView1
        frmWAP.MdiParent = Me
        frmWAP.Show()
        writeDebug("frmMain : toolWAP_Click -> Complete", True)
    End Sub

#End Region

#Region " Printing "

    ''' <summary>
    ''' Toolbar entry; delegates to the menu handler, so both open the same preview.
    ''' </summary>
    Private Sub ToolPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolPrint.Click
        writeDebug("frmMain : ToolPrint_Click -> Started", True)
        PrintToolStripMenuItem_Click(sender, e)
        writeDebug("frmMain : ToolPrint_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Shows the pages of the current award grid; the preview's print button sends them to the
    ''' printer.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        writeDebug("frmMain : PrintToolStripMenuItem_Click -> Started", True)
        ' Reassigning the document before each preview makes it print whatever printDataGridView
        ' holds now.
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
        writeDebug("frmMain : PrintToolStripMenuItem_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Each print run, the preview's included, starts again at the first row and page.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Cell text stays on one line, is centred vertically and ends in an ellipsis when it is
        ' wider than its cell.
        oStringFormat = New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
        ' Sum of the grid's on-screen column widths, the denominator printGridLine uses to share
        ' out the page width.
        nTotalWidth = 0
        For Each oColumn As DataGridViewColumn In printDataGridView.Columns
            nTotalWidth += oColumn.Width
        Next
        ' The title is copied once per run, so every page of the run carries the same heading even
        ' if pageHeader changes while printing.
        Header = pageHeader
        nRowPos = 0
        nPageNo = 1
        NewPage = True
    End Sub

    ''' <summary>
    ''' Prints the title, the column headers and as many grid rows as fit, with the page number
    ''' below; the columns keep their widths in proportion across the margins.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        writeDebug("frmMain : PrintDocument1_PrintPage : Page -> " & nPageNo, True)
        ' One line's height: the grid font's height on this device plus 8 units of padding.
        Dim nHeight As Single = printDataGridView.Font.GetHeight(e.Graphics) + 8
        Dim nTop As Single = e.MarginBounds.Top
        ' Title sits one and a half line heights above the top margin; the page number sits half a
        ' line below the bottom margin.
        e.Graphics.DrawString(Header, New Font(printDataGridView.Font, FontStyle.Bold), Brushes.Black, e.MarginBounds.Left, nTop - nHeight * 1.5F)
        e.Graphics.DrawString("Page " & nPageNo, printDataGridView.Font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Bottom + nHeight / 2)
        ' Ends at the last row or at the grid's blank new row. An empty grid draws only the title
        ' and page number, with no column-header line.
        Do While nRowPos < printDataGridView.RowCount AndAlso Not printDataGridView.Rows(nRowPos).IsNewRow
            ' Starts each page with the column-header line; NewPage is set again whenever a page
            ' ends early.
            If NewPage Then
                printGridLine(e, Nothing, nTop, nHeight)
                nTop += nHeight
                NewPage = False
            End If
            ' A row is drawn only if it ends inside the bottom margin. With a margin height of 900
            ' and line height 30, the header takes one line and rows fit while nTop + 30 stays
            ' within the bottom, giving 29 rows per page.
            If nTop + nHeight > e.MarginBounds.Bottom Then
                NewPage = True
                nPageNo += 1
                e.HasMorePages = True
                ' nRowPos is not advanced, so the row that did not fit is the first one drawn on
                ' the next page.
                Exit Sub
            End If
            printGridLine(e, printDataGridView.Rows(nRowPos), nTop, nHeight)
            nTop += nHeight
            nRowPos += 1
        Loop
        ' All rows have been drawn, which ends the run.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Draws one line of cells, the column headers when oRow is Nothing.
    ''' </summary>
    Private Sub printGridLine(ByVal e As Printing.PrintPageEventArgs, ByVal oRow As DataGridViewRow, ByVal nTop As Single, ByVal nHeight As Single)
        ' Lines are drawn left to right from the margin, with each cell's width scaled from its
        ' column's share of nTotalWidth.
        Dim nLeft As Single = e.MarginBounds.Left
        For Each oColumn As DataGridViewColumn In printDataGridView.Columns
            ' Columns 100 and 300 wide with a 600-unit margin width print at 150 and 450, so the
            ' line always spans the margins exactly.
            Dim nWidth As Single = oColumn.Width * e.MarginBounds.Width / nTotalWidth
            If oRow Is Nothing Then e.Graphics.FillRectangle(Brushes.LightGray, nLeft, nTop, nWidth, nHeight)
            e.Graphics.DrawRectangle(Pens.Black, nLeft, nTop, nWidth, nHeight)
            ' Header cells get a grey fill; data cells append "" so a Nothing value prints as
            ' empty text.
            e.Graphics.DrawString(If(oRow Is Nothing, oColumn.HeaderText, oRow.Cells(oColumn.Index).Value & ""), printDataGridView.Font, Brushes.Black, New RectangleF(nLeft, nTop, nWidth, nHeight), oStringFormat)
            nLeft += nWidth
        Next
    End Sub

#End Region

#Region " Backup "

    ''' <summary>
    ''' Closes both database connections, dumps the application's registry key to registry.bkp in
    ''' dataPath, packs the files of dataPath into the chosen zip, then calls Connect_Database and
    ''' checkATDatabase.
    ''' </summary>
    Private Sub ToolStripMenuBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuBackup.Click
        writeDebug("frmMain : ToolStripMenuBackup_Click -> Clicked", True)
        Dim saveFileDialog1 As New SaveFileDialog
        saveFileDialog1.Filter = "Compressed Zip Files (*.zip)|*.zip|All filed(*.*)|*.*"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim zipPath As String = saveFileDialog1.FileName.ToString
            writeDebug("frmMain : ToolStripMenuBackup_Click : zipPath -> " & zipPath, True)
            ' Package.Open with OpenOrCreate would otherwise open an existing package and add to
            ' it, so any old file at that path is removed first.
            If File.Exists(zipPath) Then File.Delete(zipPath)
            ' Both connections are closed before the files in dataPath are read into the package.
            odbcConn.Close()
            usedConn.Close()

            writeDebug("frmMain : ToolStripMenuBackup_Click : Backup Registry Entries -> Started", True)
            Dim objRegKey = Registry.CurrentUser.OpenSubKey("Software\TELRENO\Award Tracker")
            ' Runs before packing, which collects every file present in dataPath at that point.
            ' writeRegBackup appends, so the dump of an earlier backup is removed first.
            File.Delete(dataPath & "\registry.bkp")
            ' Walks the key opened above; it is closed once the walk returns.
            scrollRegistry(objRegKey, Nothing)
            objRegKey.Close()
            writeDebug("frmMain : ToolStripMenuBackup_Click : Backup Registry Entries -> Complete", True)

            writeDebug("frmMain : ToolStripMenuBackup_Click : Create Archive of support files and registry backup -> Started", True)
            Dim pack As Package = Package.Open(zipPath, FileMode.OpenOrCreate, FileAccess.ReadWrite)
            ' GetFiles lists only files directly in dataPath; subfolders are not included in the
            ' backup.
            For Each fname As String In Directory.GetFiles(dataPath)
                writeDebug("frmMain : ToolStripMenuBackup_Click : File extension -> " & Path.GetExtension(fname), True)
                ' .ldb files and temp.mdb are left out; with Option Compare Text both tests ignore
                ' case, so .LDB or TEMP.MDB are skipped too.
                If Not Path.GetExtension(fname) = ".ldb" And Not Path.GetFileName(fname) = "temp.mdb" Then
                    writeDebug("frmMain : ToolStripMenuBackup_Click : Add file to backup archive -> " & fname, True)
                    AddToArchive(pack, fname)
                End If
            Next
            ' Closing the package writes its contents to the zip file.
            pack.Close()

            writeDebug("frmMain : ToolStripMenuBackup_Click : Create Zip File of support files and registry backup -> Complete", True)
            writeDebug("frmMain : ToolStripMenuBackup_Click -> Connect to temporary database", True)
            ' Runs only after the archive is closed, so the files have been read before these
            ' connections are made.
            Connect_Database()
            writeDebug("frmMain : ToolStripMenuBackup_Click -> Connect to Award Tracker database", True)
            checkATDatabase()
            MsgBox("Backup Complete", MsgBoxStyle.OkOnly, "Notice")
        End If

    End Sub

#End Region

#Region " Yb6DX"
    ''' <summary>
    ''' The frmYb6DxCom grid becomes the target for printing and the displayed-fields export.
    ''' </summary>
    Private Sub toolYb6DXCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolYb6DX.Click
        writeDebug("frmMain : toolYb6DXCom_Click -> Started", True)
        writeDebug("frmMain : toolYb6DXCom_Click : Execute -> hideAllForms", True)
        hideAllForms()
        printDataGridView = frmYb6DxCom.DataGridView1
        frmYb6DxCom.MdiParent = Me
        frmYb6DxCom.Show()
        writeDebug("frmMain : toolYb6DXCom_Click -> Complete", True)
    End Sub

#End Region

#Region " 10-10 International Web "

    ''' <summary>
    ''' Clears the 10-10 used list without a confirmation prompt, then calls ViewUsedList so the
    ''' view reflects the cleared list.
    ''' </summary>
    Private Sub TenTenClearUsedListsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenTenClearUsedListsToolStripMenuItem.Click
        writeDebug("frmMain : TenTenClearUsedListsToolStripMenuItem -> Clicked", True)
        writeDebug("frmMain : TenTenClearUsedListsToolStripMenuItem_Click : Execute -> frm1010:clearUsedList", True)
        frm1010.ClearUsedList()
        writeDebug("frmMain : TenTenClearUsedListsToolStripMenuItem_Click -> Reloading used list", True)
        frm1010.ViewUsedList()
        writeDebug("frmMain : TenTenClearUsedListsToolStripMenuItem_Click -> Complete", True)
    End Sub

#End Region

End Class
