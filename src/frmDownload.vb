Option Compare Text

Imports System.IO
Imports System.Net

''' <summary>
''' Runs the download that updateToExecute names (or the HRD country file), one file after
''' another with its address and progress on the form, and closes when done. A failed file shows
''' its error and ends the job.
''' </summary>
Public Class frmDownload

    ' Each support file: the setting that holds its address and the name its readers open in the
    ' data folder.
    Private ReadOnly supportFiles As String(,) = {
        {"url Country File", "countries.txt"}, {"url County File", "counties.txt"},
        {"url Digital Modes File", "awdtrk-digital-modes.txt"}, {"070 PSK Golf URL", "070pskgolf.txt"},
        {"IOTA URL", "iotashortfile.txt"}, {"IOTA British Isles URL", "iotabritishisles.txt"},
        {"IOTA Arctic Isles URL", "iotaarcticisles.txt"}, {"IOTA West Indies URL", "iotawestindies.txt"},
        {"IOTA Africa URL", "iota-af.txt"}, {"IOTA Antarctica URL", "iota-an.txt"},
        {"IOTA Asia URL", "iota-as.txt"}, {"IOTA Europe URL", "iota-eu.txt"},
        {"IOTA North America URL", "iota-na.txt"}, {"IOTA Oceania URL", "iota-oc.txt"},
        {"IOTA South America URL", "iota-sa.txt"}, {"SOTA URL", "sota.txt"},
        {"EPC ESPANA URL", "epcespana.txt"}, {"10-10 Volunteers Url", "1010volunteers.txt"},
        {"AAC List Url", "aac-list.txt"}, {"ADIF Fields URL", "adif-fields.txt"},
        {"ADIF Data Types URL", "adif-data-types.txt"}, {"ADIF Enum ANT_PATH URL", "adif-enum-ant_path.txt"},
        {"ADIF Enum ARRL_SECT URL", "adif-enum-arrl_sect.txt"}, {"ADIF Enum BAND URL", "adif-enum-band.txt"},
        {"ADIF Enum CONT URL", "adif-enum-cont.txt"}, {"ADIF Enum CONTEST_ID URL", "adif-enum-contest_id.txt"},
        {"ADIF Enum PROP_MODE URL", "adif-enum-prop_mode.txt"}, {"ADIF Enum QSL_RCVD URL", "adif-enum-qsl_rcvd.txt"},
        {"ADIF Enum QSL_SENT URL", "adif-enum-qsl_sent.txt"}, {"ADIF Enum QSL_VIA URL", "adif-enum-qsl_via.txt"},
        {"ADIF Enum QSO_COMPLETE URL", "adif-enum-qso_complete.txt"},
        {"ADIF Enum QSO_UPLOAD_STATUS URL", "adif-enum-qso_upload_status.txt"},
        {"ADIF Enum REGION URL", "adif-enum-region.txt"}, {"ADIF Enum MODES URL", "adif-enum-modes.txt"},
        {"ADIF Enum SUBMODE URL", "adif-enum-submode.txt"}}

    Public Sub updateHRDCountryFile()
        writeDebug("frmDownload : updateHRDCountryFile -> Started", True)
        updateToExecute = "updateHRDCountryFile"
        Me.ShowDialog()
    End Sub

    Private Sub frmDownload_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Shown comes only at the first showing, and the callers show this same form each time, so
        ' every showing queues its job instead.
        If Me.Visible Then Me.BeginInvoke(New MethodInvoker(AddressOf runDownload))
    End Sub

    Private Sub runDownload()
        writeDebug("frmDownload : runDownload : updateToExecute -> " & updateToExecute, True)
        Me.Refresh()
        Select Case updateToExecute
            Case "updateSupportFiles"
                updateSupportFiles()
            Case "updateAwardTracker"
                updateAwardTracker()
            Case "updateACLogFCC"
                downloadFile(aclogFCCUrl, datapath & "l_amat.zip")
            Case "updateACLogRAC"
                downloadFile(aclogRACUrl, datapath & "amateur.zip")
            Case "updateACLogCountries"
                downloadFile(aclogADIFCnt, aclogPath & "ADIFCnt.txt")
            Case "updateACLogPrefixes"
                downloadFile(aclogArrlpre2, aclogPath & "arrlpre2.txt")
            Case "updateHRDCountryFile"
                downloadFile(hrdCountryUrl, hrdDataPath & "\LogbookCountryDataEx.xml")
        End Select
        writeDebug("frmDownload : runDownload -> Complete", True)
        Me.Close()
    End Sub

    Private Sub updateSupportFiles()
        For i As Integer = 0 To supportFiles.GetUpperBound(0)
            If Not downloadFile(ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", supportFiles(i, 0), sErr), datapath & supportFiles(i, 1)) Then Exit Sub
        Next

        ' Each line of the award URL list is group|award|address. The award forms read the address
        ' under Award Urls\<group> by the award's name.
        Dim awardUrls As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\awardurls.txt"
        If Not downloadFile(ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "url Award Urls File", sErr), awardUrls) Then Exit Sub
        For Each line As String In File.ReadAllLines(awardUrls)
            Dim fields As String() = line.Split("|"c)
            If fields.Length = 3 Then WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\" & fields(0), fields(1), fields(2))
        Next

        ' atLatest(1) holds the support-file version once versionCheck.updateLatestVersions has run.
        If atLatest(1) <> Nothing Then
            supportVersion = atLatest(1)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Support Files Version", supportVersion)
        End If
    End Sub

    Private Sub updateAwardTracker()
        ' The installer is saved in the temp folder under its own name and started; Award Tracker
        ' then closes so that the installer can replace it.
        Dim installer As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(New Uri(awardTrackerUrl).LocalPath)
        If Not downloadFile(awardTrackerUrl, installer) Then Exit Sub
        Try
            Process.Start(installer)
            Application.Exit()
        Catch ex As Exception
            writeDebug("frmDownload : updateAwardTracker : Error -> " & ex.Message, True)
            MessageBox.Show("Unable to start the installer " & installer & vbCrLf & ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function downloadFile(address As String, fileName As String) As Boolean
        writeDebug("frmDownload : downloadFile : " & address & " -> " & fileName, True)
        lblDownload.Text = "Downloading " & address
        lblDownload.Refresh()
        pBarDownload.Value = 0
        Try
            ' The file is opened only once the site has answered, so a failed request keeps the
            ' old copy.
            Using response As WebResponse = WebRequest.Create(address).GetResponse()
                Using input As Stream = response.GetResponseStream(), output As New FileStream(fileName, FileMode.Create)
                    Dim buffer(65535) As Byte
                    Dim done As Long = 0
                    Dim count As Integer = input.Read(buffer, 0, buffer.Length)
                    Do While count > 0
                        output.Write(buffer, 0, count)
                        done += count
                        ' A site that sends no length leaves the bar empty until the file is complete.
                        If response.ContentLength > 0 Then pBarDownload.Value = CInt(Math.Min(100, done * 100 / response.ContentLength))
                        pBarDownload.Refresh()
                        count = input.Read(buffer, 0, buffer.Length)
                    Loop
                End Using
            End Using
            pBarDownload.Value = 100
            Return True
        Catch ex As Exception
            writeDebug("frmDownload : downloadFile : Error -> " & ex.Message, True)
            MessageBox.Show("Unable to download " & address & vbCrLf & ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
