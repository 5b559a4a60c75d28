Option Compare Text

Imports System.IO
Imports System.Threading
Imports System.Reflection
Imports System.Collections.Generic
Imports Microsoft.Win32
Imports System.Data.SQLite

''' <summary>
''' Runs the program in this process as its own start does (frmMain as the main form) on one UI
''' thread, and answers its message boxes and file dialogs as a user would. HOME is the fresh
''' folder that the README command makes; StartProgram empties the settings and the data folder.
''' </summary>
Public Module Ui
    Private host As Form
    Private ReadOnly ready As New ManualResetEvent(False)
    Private ReadOnly work As New Queue(Of Action)

    ''' <summary>Caption and text of every message box shown, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The button to press in the next message boxes ("Yes", "No", ...); "OK" or the first button when empty.</summary>
    Public ReadOnly Answers As New Queue(Of String)
    ''' <summary>The file names to give the next open and save dialogs.</summary>
    Public ReadOnly Files As New Queue(Of String)

    Public Const SettingsKey As String = "SOFTWARE\TELRENO\Award Tracker"

    Public ReadOnly Property DataPath As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Award Tracker")
        End Get
    End Property

    Private Sub EnsureThread()
        If host IsNot Nothing Then Return
        Dim t As New Thread(Sub()
                                host = New Form With {.ShowInTaskbar = False, .Opacity = 0}
                                ' Two timers: Mono does not fire a timer again while its Tick runs, and a
                                ' job's Tick stays running through the job's modal dialogs.
                                Dim answerer As New Windows.Forms.Timer With {.Interval = 50}
                                AddHandler answerer.Tick, Sub() AnswerDialogs()
                                answerer.Start()
                                Dim worker As New Windows.Forms.Timer With {.Interval = 20}
                                AddHandler worker.Tick, AddressOf Tick
                                worker.Start()
                                AddHandler host.Load, Sub() ready.Set()
                                Application.Run(host)
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
        ' The program's forms are closed and the UI thread ends before the test domain unloads;
        ' Mono's finalizers of live Windows Forms objects would otherwise stop the unload.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                             Run(Sub()
                                                                     CloseProgram()
                                                                     host.Close()
                                                                 End Sub)
                                                             t.Join(5000)
                                                         End Sub
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim action As Action = Nothing
        SyncLock work
            If work.Count > 0 Then action = work.Dequeue()
        End SyncLock
        If action IsNot Nothing Then action()
    End Sub

    ''' <summary>Runs the action on the UI thread and waits for it, modal dialogs included.</summary>
    Public Sub Run(action As Action)
        EnsureThread()
        Dim err As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        SyncLock work
            work.Enqueue(Sub()
                             Try
                                 action()
                             Catch ex As Exception
                                 err = ex
                             End Try
                             done.Set()
                         End Sub)
        End SyncLock
        If Not done.WaitOne(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("The UI thread did not finish: " & String.Join(" | ", Messages))
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    Public Function RunGet(Of T)(f As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = f())
        Return result
    End Function

    ''' <summary>
    ''' Closes the program's forms, empties its settings and data folder, stores the given settings
    ''' and shows frmMain as the application framework does.
    ''' </summary>
    Public Sub StartProgram(Optional settings As Dictionary(Of String, String) = Nothing)
        Run(Sub()
                CloseProgram()
                Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\TELRENO", False)
                If Directory.Exists(DataPath) Then Directory.Delete(DataPath, True)
                Messages.Clear()
                Answers.Clear()
                Files.Clear()
                If settings IsNot Nothing Then
                    For Each kv In settings
                        Award_Tracker.modMain.WriteToRegistry(RegistryHive.CurrentUser, SettingsKey, kv.Key, kv.Value)
                    Next
                End If
                Award_Tracker.My.MyProject.Forms.frmMain.Show()
            End Sub)
    End Sub

    Private Sub CloseProgram()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If f IsNot host Then f.Dispose()
        Next
        If Award_Tracker.modMain.odbcConn IsNot Nothing Then Award_Tracker.modMain.odbcConn.Close()
        If Award_Tracker.modMain.usedConn IsNot Nothing Then Award_Tracker.modMain.usedConn.Close()
    End Sub

    Public Function Setting(name As String) As String
        Return Award_Tracker.modMain.ReadRegValue(RegistryHive.CurrentUser, SettingsKey, name)
    End Function

    Private runFolder As String

    ''' <summary>A new empty folder for a test's own files, under one folder of this run that is removed when the run ends.</summary>
    Public Function NewFolder() As String
        If runFolder Is Nothing Then
            runFolder = Path.Combine(Path.GetTempPath(), "at-tests-" & Guid.NewGuid().ToString("N"))
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Directory.Delete(runFolder, True)
        End If
        Return Directory.CreateDirectory(Path.Combine(runFolder, Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>Writes the text to a file of this name in a new folder and returns its path.</summary>
    Public Function WriteFile(name As String, text As String) As String
        Dim f As String = Path.Combine(NewFolder(), name)
        File.WriteAllText(f, text)
        Return f
    End Function

    ''' <summary>Starts the program set to this log program, which its syncs load ("ACLog Sync" Load), with further settings given as name, value, name, value...</summary>
    Public Sub StartWithLog(program As String, ParamArray more As String())
        Dim settings As New Dictionary(Of String, String) From {{"First Run", "No"}, {"LogProgram", program}, {"ACLog Sync", "Load"}}
        For i As Integer = 0 To more.Length - 1 Step 2
            settings(more(i)) = more(i + 1)
        Next
        StartProgram(settings)
    End Sub

    ''' <summary>Writes the ADIF text to a file and starts the program with it as the ADIF File log, which the start-up sync loads; returns the file.</summary>
    Public Function StartWithAdif(text As String, ParamArray more As String()) As String
        Dim log As String = WriteFile("log.adi", text)
        StartWithLog("ADIF File", {"lastADIFFile", log}.Concat(more).ToArray())
        Return log
    End Function

    ''' <summary>File > Open, choosing the file in the open dialog.</summary>
    Public Sub OpenLog(file As String)
        Files.Enqueue(file)
        Run(Sub() Award_Tracker.My.MyProject.Forms.frmMain.OpenToolStripMenuItem.PerformClick())
    End Sub

    ''' <summary>The support file that getCountry and getDXCC read (names quoted or not).</summary>
    Public Sub WriteCountries()
        File.WriteAllText(Path.Combine(DataPath, "countries.txt"), """England"",223" & vbCrLf & "Japan,339" & vbCrLf & "USA,291" & vbCrLf & """Germany"",230" & vbCrLf)
    End Sub

    ''' <summary>The given columns of each contact in tempdb.mdb (only those with this call, when one is given), joined with "|", ordered by call.</summary>
    Public Function Contacts(columns As String, Optional callsign As String = Nothing) As String()
        Dim rows As New List(Of String)
        Using conn As New SQLiteConnection("Data Source=" & Path.Combine(DataPath, "tempdb.mdb"))
            conn.Open()
            Using cmd As New SQLiteCommand("SELECT " & columns & " FROM contacts WHERE @call IS NULL OR COL_CALL = @call ORDER BY COL_CALL", conn)
                cmd.Parameters.AddWithValue("@call", If(CObj(callsign), DBNull.Value))
                Using r As SQLiteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        rows.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) r(i).ToString())))
                    End While
                End Using
            End Using
        End Using
        Return rows.ToArray()
    End Function

    ''' <summary>
    ''' Call on the UI thread before the click that shows a form: the first time find() gives a
    ''' visible form, act runs on it (a modal form's own message loop keeps the timer going).
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(find As Func(Of T), act As Action(Of T))
        Dim poll As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler poll.Tick, Sub()
                                  Dim f As T = find()
                                  If f Is Nothing OrElse Not f.Visible Then Return
                                  poll.Dispose()
                                  act(f)
                              End Sub
        poll.Start()
    End Sub

    Private Sub AnswerDialogs()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text As String = ""
                For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                    If fi.FieldType Is GetType(String) AndAlso fi.Name.Contains("text") Then text = CStr(fi.GetValue(f))
                Next
                Messages.Add(f.Text & ": " & text)
                Dim wanted As String = If(Answers.Count > 0, Answers.Dequeue(), "OK")
                Dim buttons As List(Of Button) = AllControls(f).OfType(Of Button)().ToList()
                Dim b As Button = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = wanted)
                If b Is Nothing Then b = buttons.First()
                b.PerformClick()
            ElseIf Files.Count > 0 Then
                ' Mono's file dialog leaves its controls unnamed: its own field names the file-name box.
                Dim owner As Object = f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)
                If TypeOf owner Is FileDialog Then CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner), ComboBox).Name = "fileNameComboBox"
                Dim names As ComboBox = AllControls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.Name.Contains("fileName"))
                If names Is Nothing Then Continue For
                names.Text = Files.Dequeue()
                AllControls(f).OfType(Of Button)().First(Function(x) x.Text.Replace("&", "") = "Open" OrElse x.Text.Replace("&", "") = "Save").PerformClick()
            End If
        Next
    End Sub

    Private Function AllControls(c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In c.Controls
            all.Add(child)
            all.AddRange(AllControls(child))
        Next
        Return all
    End Function
End Module
