Option Compare Text

Imports System.IO
Imports Award_Tracker.My.MyProject

''' <summary>The 10-10 and AAC used lists in awardtracker.mdb, driven through the program's menus.</summary>
Public Class UsedListTests

    ''' <summary>
    ''' Starts the program so that its start-up ADIF sync loads five 10-10 QSOs (101 to 105), two of
    ''' them in Asian-African Conference countries.
    ''' </summary>
    Private Sub StartWithLog(ParamArray extra As String())
        Dim log As String = "Award Tracker test log<EOH>" & vbCrLf
        For Each q As String() In {({"K1AA", "101", "United States"}), ({"JA1BB", "102", "Japan"}), ({"5N1CC", "103", "Nigeria"}),
                                   ({"W2DD/M", "104", "United States"}), ({"VE3EE", "105", "Canada"})}
            log &= "<CALL:" & q(0).Length & ">" & q(0) & "<TEN_TEN:3>" & q(1) & "<COUNTRY:" & q(2).Length & ">" & q(2) &
                "<BAND:3>10M<MODE:3>SSB<QSO_DATE:8>20200105<TIME_ON:4>1200<EOR>" & vbCrLf
        Next
        Ui.StartWithAdif(log, {"10-10 Date", "20000101", "10-10 Number", "99999"}.Concat(extra).ToArray())
        Assert.Equal(5.0, Ui.RunGet(Function() CDbl(Award_Tracker.modMain.countRecords())))
    End Sub

    ''' <summary>The values of one column of a grid, the blank new-row line left out.</summary>
    Private Function Column(grid As DataGridView, col As Integer) As String
        Return Ui.RunGet(Function() String.Join(",", grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) If(r.Cells(col).Value, "").ToString)))
    End Function

    Private Function Status() As String
        Return Ui.RunGet(Function() Forms.frmMain.statusRecords.Text)
    End Function

    ''' <summary>Types the text into the next input box and presses its OK. Call on the UI thread before the click that opens it.</summary>
    Private Sub TypeIntoInputBox(text As String)
        Ui.WhenShown(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.GetType().Name <> "MessageBoxForm" AndAlso f.Controls.OfType(Of TextBox)().Any()),
                     Sub(f)
                         f.Controls.OfType(Of TextBox)().First().Text = text
                         f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                     End Sub)
    End Sub

    ''' <summary>
    ''' 10-10 Bar: Add to Used List stores the run's numbers, View and Export show them, the next run
    ''' skips them, Ignore Used Lists brings them back, Clear Used Lists empties the table; Mobile Contact's Add fills its own list.
    ''' </summary>
    <Fact>
    Public Sub TenTenBarUsedListAddViewExportSkipIgnoreClear()
        StartWithLog()
        Ui.Run(Sub()
                   Forms.frmMain.AwardsToolStripMenuItem.PerformClick()
                   Forms.frm1010.btnProcess.PerformClick()
               End Sub)
        Dim grid As DataGridView = Ui.RunGet(Function() Forms.frm1010.DataGridView1)
        Assert.Equal("101,102,103,104,105", Column(grid, 1))
        Assert.Equal("Displaying     5 Records", Status())

        Ui.Answers.Enqueue("Yes")
        Ui.Run(Sub() Forms.frmMain.TenTenAddtoUsedListToolStripMenuItem.PerformClick())
        Assert.Equal(5, Ui.RunGet(Function() Award_Tracker.modMain.countUsed("BAR")))

        Ui.Run(Sub() Forms.frmMain.TenTenViewUsedListToolStripMenuItem.PerformClick())
        Assert.Equal("Displaying 5 Records", Status())
        Assert.Equal("101", Column(grid, 0))
        Assert.Equal("105", Column(grid, 4))
        Dim csv As String = Path.Combine(Ui.NewFolder(), "used.csv")
        Ui.Files.Enqueue(csv)
        Ui.Run(Sub() Forms.frmMain.ExportUsedListToolStripMenuItem.PerformClick())
        Assert.Contains("""101"",""102"",""103"",""104"",""105""", File.ReadAllText(csv))

        Ui.Run(Sub() Forms.frm1010.btnProcess.PerformClick())
        Assert.Equal("", Column(grid, 1))

        Ui.Run(Sub()
                   Forms.frmMain.TenTenIgnoreUsedListsToolStripMenuItem.PerformClick()
                   Forms.frm1010.btnProcess.PerformClick()
               End Sub)
        Assert.Equal("True", Ui.Setting("10-10 Ignore Used"))
        Assert.Equal("101,102,103,104,105", Column(grid, 1))

        Ui.Answers.Enqueue("Yes")
        Ui.Run(Sub() Forms.frmMain.TenTenClearUsedListsToolStripMenuItem.PerformClick())
        Assert.Contains("Award Tracker: The 10-10 Bar Awards used list has been cleared.", Ui.Messages)
        Assert.Equal(0, Ui.RunGet(Function() Award_Tracker.modMain.countUsed("BAR")))

        ' Mobile Contact: Add stores the run's numbers in the mobile list, which its next run skips.
        Ui.Answers.Enqueue("Yes")
        Ui.Run(Sub()
                   Forms.frmMain.TenTenIgnoreUsedListsToolStripMenuItem.PerformClick()
                   Forms.frm1010.cmbAwards.SelectedItem = "Mobile Contact Award"
                   Forms.frm1010.btnProcess.PerformClick()
                   Forms.frmMain.TenTenAddtoUsedListToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal(1, Ui.RunGet(Function() Award_Tracker.modMain.countUsed("MOBILE")))
        Ui.Run(Sub() Forms.frm1010.btnProcess.PerformClick())
        Assert.Equal("", Column(grid, 1))
    End Sub

    ''' <summary>
    ''' AAC: Add stores the calls of the run, View shows them, the next run skips them, Ignore brings
    ''' them back, and the next start restores the Ignore check.
    ''' </summary>
    <Fact>
    Public Sub AacUsedListAddViewSkipIgnoreAndRestore()
        StartWithLog()
        File.WriteAllLines(Path.Combine(Ui.DataPath, "aac-list.txt"), {"339,JAPAN,JA", "450,NIGERIA,5N"})
        Ui.Run(Sub()
                   Forms.frmMain.AsianAfricanConferenceToolStripMenuItem.PerformClick()
                   Forms.frmAAC.btnProcess.PerformClick()
               End Sub)
        Dim grid As DataGridView = Ui.RunGet(Function() Forms.frmAAC.DataGridView1)
        Assert.Equal("JA1BB,5N1CC", Column(grid, 2))

        Ui.Run(Sub() Forms.frmMain.AACAddToUsedToolStripMenuItem.PerformClick())
        Ui.Run(Sub() Forms.frmMain.AACViewUsedListToolStripMenuItem.PerformClick())
        Assert.Equal("Displaying 2 Records", Status())
        Assert.Equal("5N1CC", Column(grid, 0))
        Assert.Equal("JA1BB", Column(grid, 1))

        Ui.Run(Sub() Forms.frmAAC.btnProcess.PerformClick())
        Assert.Equal(",", Column(grid, 2))

        Ui.Run(Sub()
                   Forms.frmMain.AACIgnoreUsedListToolStripMenuItem.PerformClick()
                   Forms.frmAAC.btnProcess.PerformClick()
               End Sub)
        Assert.Equal("JA1BB,5N1CC", Column(grid, 2))

        StartWithLog("AAC Ignore Used", Ui.Setting("AAC Ignore Used"))
        Ui.Run(Sub() Forms.frmMain.AsianAfricanConferenceToolStripMenuItem.PerformClick())
        Assert.True(Ui.RunGet(Function() Forms.frmMain.AACIgnoreUsedListToolStripMenuItem.Checked))
    End Sub

    ''' <summary>
    ''' With "10-10 Show Import" Yes the 10-10 form shows the Import menu; its form adds each line of a file to the
    ''' chosen list, and the 10-10 run skips those numbers.
    ''' </summary>
    <Fact>
    Public Sub ImportAddsEachLineOfAFileToTheChosenUsedList()
        StartWithLog("10-10 Show Import", "YES")
        Ui.Run(Sub() Forms.frmMain.AwardsToolStripMenuItem.PerformClick())
        Assert.True(Ui.RunGet(Function() Forms.frmMain.ImportToolStripMenuItem.Available))
        Dim list As String = Path.Combine(Ui.NewFolder(), "list.txt")
        File.WriteAllLines(list, {"102", "104"})
        Ui.Files.Enqueue(list)
        Ui.Run(Sub()
                   Forms.frmMain.ImportAwardTrackerV1xFilesToolStripMenuItem.PerformClick()
                   Forms.frmImport.cmbList.SelectedIndex = 0
                   Forms.frmImport.btnImport.PerformClick()
               End Sub)
        Assert.Contains("Award Tracker - Notice: 2 entries have been added to the 10-10 Bar Awards used list", Ui.Messages)

        Ui.Run(Sub()
                   Forms.frmMain.AwardsToolStripMenuItem.PerformClick()
                   Forms.frm1010.btnProcess.PerformClick()
               End Sub)
        Assert.Equal("101,103,105", Column(Ui.RunGet(Function() Forms.frm1010.DataGridView1), 1))
    End Sub

    ''' <summary>The used-list grid's menu: Add refuses text with its own notice, adds a number, and Delete removes it.</summary>
    <Fact>
    Public Sub GridMenuRefusesTextAddsAndDeletesANumber()
        StartWithLog()
        Ui.Run(Sub()
                   Forms.frmMain.AwardsToolStripMenuItem.PerformClick()
                   Forms.frmMain.TenTenViewUsedListToolStripMenuItem.PerformClick()
                   TypeIntoInputBox("abc")
                   Forms.frm1010.AddToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Contains("Notice!: Invalid 10-10 number!", Ui.Messages)
        Assert.Equal(0, Ui.RunGet(Function() Award_Tracker.modMain.countUsed("BAR")))

        Ui.Run(Sub()
                   TypeIntoInputBox("107")
                   Forms.frm1010.AddToolStripMenuItem.PerformClick()
               End Sub)
        Dim grid As DataGridView = Ui.RunGet(Function() Forms.frm1010.DataGridView1)
        Assert.Equal("107", Column(grid, 0))

        Ui.Answers.Enqueue("Yes")
        Ui.Run(Sub()
                   grid.ClearSelection()
                   grid(0, 0).Selected = True
                   Forms.frm1010.ToolStripMenuItem1.PerformClick()
               End Sub)
        Assert.Equal(0, Ui.RunGet(Function() Award_Tracker.modMain.countUsed("BAR")))
    End Sub
End Class
