' Reads the logbook database list from an XML file in the application data folder, fills
' lstDatabase with each entry's title, and keeps each entry's DSN, user name and password in
' arrays at the same index as its list position. Choosing an entry sets useDatabase to that index,
' saves the title to the current user's registry and calls Connect_Database.
Imports System.Xml

Public Class frmDatabase

    Private Sub frmDatabase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Doc As XmlDocument, x As XmlNodeList, t As XmlNode

        lstDatabase.Items.Clear()

        Try
            Doc = New XmlDocument()
            ' With no resolver, loading fetches no external DTDs or entities.
            Doc.XmlResolver = Nothing

            ' The first folder wins when both files exist; if neither exists the list stays empty.
            If System.IO.File.Exists(appData & "\Simon Brown, HB9DRV\HRD Logbook\LogbookDatabases.xml") = True Then
                Doc.Load(appData & "\Simon Brown, HB9DRV\HRD Logbook\LogbookDatabases.xml")
            ElseIf System.IO.File.Exists(appData & "\HRDLLC\HRD Logbook\LogbookDatabases.xml") = True Then
                Doc.Load(appData & "\HRDLLC\HRD Logbook\LogbookDatabases.xml")
            Else
                writeDebug("modMain : LoadDatabases : Found valid HRD LogbookDatabases.xml file -> NO", True)
                Windows.Forms.MessageBox.Show("Ham Radio Deluxe database file not found.", "Award Tracker - Error", Windows.Forms.MessageBoxButtons.OK)
                Exit Sub
            End If

            x = Doc.SelectNodes("/HRD/Database")
            For Each t In x
                lstDatabase.Items.Add(t.Attributes.GetNamedItem("Title").Value)
                ' After Add, Count - 1 is the new item's index, so the first node fills slot 0 of
                ' each array. A missing attribute makes the Value read throw, and the catch keeps
                ' the entries already added.
                dbDSN(lstDatabase.Items.Count - 1) = t.Attributes.GetNamedItem("DSN").Value
                dbUID(lstDatabase.Items.Count - 1) = t.Attributes.GetNamedItem("Username").Value
                dbPass(lstDatabase.Items.Count - 1) = t.Attributes.GetNamedItem("Password").Value
            Next
        Catch ex As Exception
            writeDebug("frmDatabase : frmDatabase_Load : Error -> " & ex.Message, True)
            MessageBox.Show("Error reading the Ham Radio Deluxe database list -> " & ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSelectDb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDb.Click
        Try
            ' useDatabase is set before Items.Item is read, so with nothing selected it holds -1
            ' when Items.Item(-1) throws into the catch.
            useDatabase = lstDatabase.SelectedIndex
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "Database", lstDatabase.Items.Item(lstDatabase.SelectedIndex))
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\", "lastHamRadioDeluxe", lstDatabase.Items.Item(lstDatabase.SelectedIndex))

            Call Connect_Database()
            ' The chosen database loads as a log file chosen with File > Open does.
            If dataSync = "load" Then
                frmLoadDatabase.MdiParent = frmMain
                frmLoadDatabase.Show()
                frmLoadDatabase.syncHamRadioDeluxe()
            End If
        Catch ex As Exception
            writeDebug("frmDatabase : btnSelectDb_Click : Error -> " & ex.Message, True)
            MessageBox.Show("Error -> " & ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Outside the Try, so the form closes whether connecting succeeded or failed.
        Call Me.Close()
    End Sub

    Private Sub lstDatabase_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDatabase.DoubleClick
        Call btnSelectDb_Click(sender, e)
    End Sub

End Class
