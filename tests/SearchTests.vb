Imports System.Collections.Generic
Imports Microsoft.Win32

''' <summary>Tools › Search Log and the toolbar's Search button over a log loaded by the ADIF File start-up sync.</summary>
Public Class SearchTests

    Private Shared Function Search() As Award_Tracker.frmSearch
        Return Award_Tracker.My.MyProject.Forms.frmSearch
    End Function

    ''' <summary>Starts with four contacts loaded by the start-up sync and Band and Mode chosen as search fields.</summary>
    Private Shared Sub StartWithLog()
        Ui.StartWithAdif("Test log <EOH>" & vbCrLf &
            "<CALL:4>W1AW<BAND:3>20M<MODE:2>CW<QSO_DATE:8>20240101<TIME_ON:4>1200<EOR>" & vbCrLf &
            "<CALL:5>K1ABC<BAND:3>20M<MODE:3>SSB<QSO_DATE:8>20240102<TIME_ON:4>1300<EOR>" & vbCrLf &
            "<CALL:5>N0XYZ<BAND:3>40M<MODE:2>CW<QSO_DATE:8>20240103<TIME_ON:4>1400<EOR>" & vbCrLf &
            "<CALL:5>G4ABC<BAND:3>20M<MODE:2>CW<QSO_DATE:8>20240104<TIME_ON:4>1500<EOR>" & vbCrLf)
        Ui.Run(Sub()
                   Award_Tracker.modMain.WriteToRegistry(RegistryHive.CurrentUser, Ui.SettingsKey & "\Search Fields", "Band", "8")
                   Award_Tracker.modMain.WriteToRegistry(RegistryHive.CurrentUser, Ui.SettingsKey & "\Search Fields", "Mode", "40")
               End Sub)
    End Sub

    ''' <summary>Types the values into the search fields and presses Search; returns the calls shown.</summary>
    Private Shared Function SearchFor(band As String, mode As String) As String
        Return Ui.RunGet(Function()
                             Search().panelFields.Controls.Find("Band", True)(0).Text = band
                             Search().panelFields.Controls.Find("Mode", True)(0).Text = mode
                             Search().btnSearch.PerformClick()
                             Return Calls()
                         End Function)
    End Function

    Private Shared Function Calls() As String
        Dim grid As DataGridView = Search().DataGridView1
        Dim found As New List(Of String)
        For Each row As DataGridViewRow In grid.Rows
            If Not row.IsNewRow Then found.Add(CStr(row.Cells("COL_CALL").Value))
        Next
        Return String.Join(",", found)
    End Function

    ''' <summary>
    ''' Clicks Save Search Query (it opens dialogSearchSave modally), types name and address into
    ''' the dialog and presses its Save; returns True when the dialog stayed open (it is then
    ''' cancelled).
    ''' </summary>
    Private Shared Function SaveAs(name As String, url As String) As Boolean
        Return Ui.RunGet(Function()
                             Dim stayed As Boolean = False
                             Ui.WhenShown(Function() Award_Tracker.My.MyProject.Forms.dialogSearchSave,
                                          Sub(dlg)
                                              dlg.textName.Text = name
                                              dlg.textURL.Text = url
                                              dlg.btnSave.PerformClick()
                                              stayed = dlg.DialogResult = DialogResult.None
                                              If stayed Then dlg.btnCancel.PerformClick()
                                          End Sub)
                             Award_Tracker.My.MyProject.Forms.frmMain.SaveSearchQueryToolStripMenuItem.PerformClick()
                             Return stayed
                         End Function)
    End Function

    ''' <summary>Search on two fields, save it with an address, open Search Log again and bring it back.</summary>
    <Fact>
    Public Sub SearchSaveAndBringBack()
        StartWithLog()
        Assert.Equal(4.0, Ui.RunGet(Function() CDbl(Award_Tracker.modMain.countRecords())))
        Ui.Run(Sub() Award_Tracker.My.MyProject.Forms.frmMain.DatabaseSearchToolStripMenuItem.PerformClick())
        Assert.True(Ui.RunGet(Function() Award_Tracker.modMain.printDataGridView Is Search().DataGridView1))

        Assert.Equal("W1AW,G4ABC", SearchFor("20m", "cw"))
        Assert.False(SaveAs("20m CW", "http://127.0.0.1/20mcw"))
        Assert.Equal({"20m CW"}, Ui.RunGet(Function() Search().cmbSavedQueries.Items.Cast(Of String)().ToArray()))

        Ui.Run(Sub() Award_Tracker.My.MyProject.Forms.frmMain.ToolSearch.PerformClick())
        Assert.Equal("", Ui.RunGet(Function() Calls()))
        Ui.Run(Sub() Search().cmbSavedQueries.SelectedIndex = 0)
        Assert.Equal("W1AW,G4ABC", Ui.RunGet(Function() Calls()))
        Assert.Equal("cw", Ui.RunGet(Function() Search().panelFields.Controls.Find("Mode", True)(0).Text))
        Assert.Equal("http://127.0.0.1/20mcw", Ui.RunGet(Function() Award_Tracker.modMain.urlToOpen))
        Assert.True(Ui.RunGet(Function() Search().btnAwardUrl.Enabled))
        Assert.Empty(Ui.Messages)
    End Sub

    ''' <summary>The save dialog keeps itself open on an empty name and asks before overwriting a saved query.</summary>
    <Fact>
    Public Sub SaveRefusesEmptyNameAndAsksBeforeOverwrite()
        StartWithLog()
        Ui.Run(Sub() Award_Tracker.My.MyProject.Forms.frmMain.ToolSearch.PerformClick())
        SearchFor("20m", "")
        Assert.True(Ui.RunGet(Function() Award_Tracker.My.MyProject.Forms.frmMain.SaveSearchQueryToolStripMenuItem.Enabled))

        Assert.True(SaveAs("  ", ""))
        Assert.Equal(0, Ui.RunGet(Function() Search().cmbSavedQueries.Items.Count))

        Assert.False(SaveAs("Band", ""))
        SearchFor("40m", "")
        Ui.Answers.Enqueue("Yes")
        Assert.False(SaveAs("Band", ""))
        Assert.Equal({"Confirm Query Modification: A Query named Band already exists and will be overwritten." & vbCrLf & "Do you want to continue?",
                      "Award Tracker - Notice: Query has been saved"}, Ui.Messages)
        Ui.Run(Sub() Search().cmbSavedQueries.SelectedIndex = 0)
        Assert.Equal("N0XYZ", Ui.RunGet(Function() Calls()))
    End Sub
End Class
