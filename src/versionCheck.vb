Imports System.IO
Imports System.Net

Public Class versionCheck
    Dim version As String
    Public Shared Downuri As String
    Public Shared Sub checkForUpdates(Optional filesOnly As Boolean = False)
        ' atLatest must already be filled by updateLatestVersions. Index 0 is the program version
        ' and index 1 the support files.
        writeDebug("versionCheck : checkForUpdates : latest Program version -> " & atLatest(0), True)
        writeDebug("versionCheck : checkForUpdates : latest Support Files -> " & atLatest(1), True)

        hideAllForms()
        frmSplash.MdiParent = frmMain
        frmSplash.Show()

        '//String variables to get the version
        Dim thisVer As Integer = 0
        Dim thisVersion As String = Nothing
        Dim tempInt As Integer

        'Used to get current installed version
        Dim thisVersionInfo As System.Version = My.Application.Info.Version

        'Building the string from parts of the pulled version, this because the version pulled
        'from a VB app is 1.2.0.0 and we need it to be 1.20 for proper conversion to integer.
        tempInt = thisVersionInfo.Major
        ' Major comes first, then minor and build each padded to two digits, so 1.2.5 becomes
        ' "10205". A minor or build of 100 or more adds extra digits.
        thisVersion = tempInt.ToString
        writeDebug("versionCheck : checkForUpdates : thisVersionString -> " & thisVersion)

        'This mess basically pulls part of the version string and combines them together
        'so the resulting integer is an actual 4-digit number.
        If (thisVersionInfo.Minor < 10) Then
            writeDebug("versionCheck : checkForUpdates : .Minor is < 10 -> True")
            tempInt = thisVersionInfo.Minor
            thisVersion = thisVersion + "0" & tempInt.ToString
        Else
            writeDebug("versionCheck : checkForUpdates : .Minor is < 10 -> False")
            tempInt = thisVersionInfo.Minor
            thisVersion = thisVersion + tempInt.ToString
        End If
        writeDebug("versionCheck : checkForUpdates : thisVersionString -> " & thisVersion)

        If thisVersionInfo.Build < 10 Then
            writeDebug("versionCheck : checkForUpdates : .Build is < 10 -> True")
            tempInt = thisVersionInfo.Build
            thisVersion = thisVersion + "0" & tempInt.ToString
        Else
            writeDebug("versionCheck : checkForUpdates : .Build is < 10 -> False")
            tempInt = thisVersionInfo.Build
            thisVersion = thisVersion + tempInt.ToString
        End If
        writeDebug("versionCheck : checkForUpdates : thisVersionString -> " & thisVersion)

        'Now, after going through that mess, thisVersion contains a 4-digit number
        'that is also an integer stored in a string, this is converted into an integer
        thisVer = CInt(Val(thisVersion))
        thisVersionInfo = Nothing
        writeDebug("versionCheck : checkForUpdates : thisVer -> " & thisVer.ToString)

        'New updated about current versions from text file.
        'This text file contains the most latest versions of all the programs components.
        'The website should always contain the most current versions, though they can increase
        'incorrectly, I have taken from the development stage where I increased the major
        'and minor versions as builds and changes increased.
        If atLatest(0) = Nothing OrElse Not IsNumeric(atLatest(0).Replace(".", "")) Then
            'If errors occur then check for updates after startup is false and stop this subroutine.
            With frmSplash
                ' Reached when no program version was read, or it is not numeric with dots removed.
                .lblUpdate.ForeColor = Color.DarkOrange
                .lblUpdate.Text = "Unable to determine if update is available." & vbNewLine
                .panelUpdate.Visible = True
            End With
        Else
            'This converts the latest version taken from the downloaded version text
            'file into a workable integer. it turns A.0.0.0
            'into a string, then into a workable integer.
            If CInt(atLatest(0).Replace(".", "")) > thisVer Then
                ' Remote versions are compared with dots removed, so the file must pad like the
                ' local number. "1.02.05" gives 10205, but "1.2.5" gives 125 and never counts as
                ' newer.
                Dim templ As String = Nothing
                For Each item As String In atLatest(0).Split(".")
                    ' Val drops leading zeros for display, turning "1.02.05" into "1.2.5" once the
                    ' trailing dot is cut.
                    templ = templ & Val(item) & "."
                Next
                templ = templ.Substring(0, templ.Length - 1)
                With frmSplash
                    .lblUpdate.ForeColor = Color.Red
                    .lblUpdate.Text = "An update is available!" & vbNewLine & templ
                    .btnUpdate.Visible = True
                End With
            ElseIf CInt(atLatest(1).Replace(".", "")) > CInt(supportVersion.Replace(".", "")) Then
                With frmSplash
                    .lblUpdate.ForeColor = Color.Red
                    .lblUpdate.Text = "An update is available for the support files!" & vbNewLine
                    .btnSupportFiles.Visible = True
                End With
            Else
                ' A local version equal to or higher than the remote one counts as latest.
                With frmSplash
                    .lblUpdate.ForeColor = Color.Green
                    .lblUpdate.Text = "You are using the latest version of Award Tracker"
                    .btnUpdate.Visible = False
                    .btnSupportFiles.Visible = False
                End With
            End If
            frmSplash.panelUpdate.Visible = True
        End If
    End Sub
    Public Function fixVersion(ByVal version As String)
        ' Every part gets a trailing dot, so "1.2.3" returns "1.2.3.".
        Dim remDot() As String = version.Split(".")
        version = Nothing

        For Each item In remDot
            version = version & item & "."
        Next

        Return version
    End Function
    Public Shared Sub updateLatestVersions()
        writeDebug("versionCheck : updateLatestVersions -> Started")
        'This downloads the version text from the Award Tracker website and
        'saves it into the temp directory so the list can be used to determine
        'if updates are needed or not.
        Try
            writeDebug("versionCheck : updateLatestVersions : Loading URL -> " & awardTrackerVerUrl)
            Using responseStream As Stream = CType(CType(WebRequest.Create(awardTrackerVerUrl), HttpWebRequest).GetResponse(), HttpWebResponse).GetResponseStream()
            ' buffer(50) holds 51 bytes, and a longer version file is cut off there. The loop ends
            ' when the buffer is full or the stream ends.
            Dim buffer(50) As Byte
            Dim bytesToRead As Integer = buffer.Length
            Dim numBytesRead As Integer = 0

            While (bytesToRead > 0)
                Dim n As Integer = responseStream.Read(buffer, numBytesRead, bytesToRead)

                If (n = 0) Then
                    ' Break when the stream ends.
                    Exit While
                End If
                numBytesRead += n
                bytesToRead -= n
            End While

            ' OpenOrCreate does not truncate, so deleting first stops bytes from a longer old file
            ' surviving past the new content.
            If IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp.ToString() & "\atversion.txt") Then
                IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp.ToString() & "\atversion.txt")
            End If
            Using dataFile As New IO.FileStream((My.Computer.FileSystem.SpecialDirectories.Temp & "\atversion.txt"), FileMode.OpenOrCreate, FileAccess.Write)

            dataFile.Write(buffer, 0, numBytesRead)
            End Using
            End Using

        Catch ex As Exception
            writeDebug("versionCheck : updateLatestVersions : ERROR -> " & ex.Message)
            MsgBox(ex.Message, , "Award Tracker Error")
        End Try
        'Read in latest versions from Web site
        If IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp.ToString() & "\atversion.txt") Then
            ' This runs even after a failed download, so a file left from an earlier run, if any,
            ' is read instead.
            Dim MyReader As New IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.Temp.ToString() & "\atversion.txt")
            Try
                Dim x As Integer = 0
                While (MyReader.Peek <> -1)
                    atLatest(x) = MyReader.ReadLine
                    ' Each line needs a "#", so "1.02.05 # program" keeps "1.02.05". A line
                    ' without one throws, and the remaining lines are skipped.
                    atLatest(x) = atLatest(x).Substring(0, atLatest(x).IndexOf("#")).Trim
                    x += 1
                    ' At most ten lines are read, into indexes 0 to 9.
                    If x > 9 Then Exit While
                End While
            Catch ex As Exception
                writeDebug("versionCheck : updateLatestVersions : ERROR -> " & ex.Message)
                MsgBox(ex.Message, , "Award Tracker Error")
            End Try
            MyReader.Close()
        End If
    End Sub
End Class
