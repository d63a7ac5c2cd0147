<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test a job, through the forms as the program joins them. Each form saves to a
''' folder of its own under the temp folder, and its events lie in the future unless the test
''' wants the timer to fire them.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test writes into its own fresh folder,
    ''' which Dispose deletes with all its contents.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "shedule-" & Guid.NewGuid().ToString("N"))).FullName
    ''' <summary>
    ''' Every form NewForm shows is kept here so Dispose can dispose it, even when the test closed
    ''' or hid it.
    ''' </summary>
    Private ReadOnly forms As New List(Of Form)

    ''' <summary>
    ''' Forms are disposed before the folder is deleted recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In forms
            f.Dispose()
        Next
        Directory.Delete(dir, True)
    End Sub

    Private Function NewForm(Optional ByVal save As String = "save") As FrmShedule
        Dim f As New FrmShedule
        ' The private savef field is set before Show.
        ' StartListsAndBoldsTheEventsThatAnotherFormSaved relies on a second form showing what the
        ' first saved in the same folder.
        GetType(FrmShedule).GetField("savef", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, Path.Combine(dir, save))
        forms.Add(f)
        f.Show()
        Return f
    End Function

    Private Function FileOf(ByVal d As Date, ByVal time As String, Optional ByVal save As String = "save") As String
        ' Date folders are unpadded, and files are named by the time and ".shd". For example,
        ' 2030-05-03 with "09-05" gives dir/save/2030-5-3/09-05.shd. An empty time yields a path
        ' whose directory name is the date folder.
        Return Path.Combine(dir, save, d.Year & "-" & d.Month & "-" & d.Day, time & ".shd")
    End Function

    <Fact>
    Public Sub StartListsAndBoldsTheEventsThatAnotherFormSaved()
        ' Three days ahead keeps the event out of reach of the form's timer.
        Dim d As Date = Today.AddDays(3)
        AddOneTime(NewForm(), d, 8, 15, "dentist")
        Dim f As FrmShedule = NewForm()
        Assert.Equal(Today, f.Month.MinDate)
        Assert.Contains(d, f.Month.BoldedDates)
        ' Selecting the date is what fills ListView1 with that date's events.
        f.Month.SelectionStart = d
        Assert.Equal("08:15", f.ListView1.Items(0).Text)
        Assert.Equal("dentist", f.ListView1.Items(0).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub NewEventIsListedBoldedAndSaved_AnnulerAddsNothing()
        Dim f As FrmShedule = NewForm()
        Dim d As Date = Today.AddDays(2)
        Dim tool As String = Path.Combine(dir, "tool.sh")
        ' An empty file is enough, since the test only checks that its path is stored.
        File.WriteAllText(tool, "")
        AddOneTime(f, d, 9, 5, "call", Sub(a)
                                           a._R_Run.Checked = True
                                           ' Mono's dialog opens in the folder it showed last (kept in
                                           ' ~/.mono/mwf_config). Once that folder is gone it shows ~/Desktop,
                                           ' and where there is none it refuses "Open"; so the test first
                                           ' goes to its own folder, as a user would.
                                           WhenOpen(Function(o) o.Text = "File to run when event's raised", Sub(o)
                                                                                                             ' The file-name box is the one combo that is
                                                                                                             ' editable, which is why it is picked out by its
                                                                                                             ' DropDown style.
                                                                                                             Dim name As ComboBox = o.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                                                                                             ' Typing the folder and pressing Open enters it;
                                                                                                             ' typing the file and pressing Open then picks it.
                                                                                                             For Each typed In {dir, tool}
                                                                                                                 name.Text = typed
                                                                                                                 Press(o, "Open")
                                                                                                             Next
                                                                                                         End Sub)
                                           ' Button1 shows the dialog modally, and the WhenOpen
                                           ' timer registered just above is what fills it in.
                                           a.Button1.PerformClick()
                                       End Sub)
        Assert.Equal("09:05", f.ListView1.Items(0).Text)
        Assert.Contains(d, f.Month.BoldedDates)
        ' The saved file has four lines: time, action number, description and program path. Run
        ' gives "0" here, and run-with-popup gives "3" in the edit test.
        Assert.Equal("09:05" & vbCrLf & "0" & vbCrLf & "call" & vbCrLf & tool, File.ReadAllText(FileOf(d, "09-05")))

        f.Month.SelectionStart = d.AddDays(1)
        ' On the next, empty date, Cancel must leave no row, no bold date and no date folder.
        FillAddEvent(Sub(a) a.Cancel_Button.PerformClick())
        f.NewTimeToolStripMenuItem.PerformClick()
        Assert.Empty(f.ListView1.Items)
        Assert.DoesNotContain(d.AddDays(1), f.Month.BoldedDates)
        ' FileOf with an empty time gives a path whose parent is the date's folder.
        Assert.False(Directory.Exists(Path.GetDirectoryName(FileOf(d.AddDays(1), ""))))
    End Sub

    <Fact>
    Public Sub RepeatEachWeekAddsAnEventOnEveryWeekUpToTheEnd()
        Dim f As FrmShedule = NewForm()
        Dim d As Date = Today.AddDays(1)
        f.Month.SelectionStart = d
        FillAddEvent(Sub(a)
                         ' Because d is a midnight, adding seven hours sets 07:00.
                         a._Time.Value = d.AddHours(7)
                         a._R_Repeat.Checked = True
                         a._EachCombo.SelectedItem = "each week"
                         ' Ending at d+20 allows d, d+7 and d+14. The next step, d+21, falls past
                         ' the end.
                         a._EachEnd.Value = d.AddDays(20)
                         a.OK_Button.PerformClick()
                     End Sub)
        f.NewTimeToolStripMenuItem.PerformClick()
        For Each n In {0, 7, 14}
            Assert.True(File.Exists(FileOf(d.AddDays(n), "07-00")), "day " & n)
            Assert.Contains(d.AddDays(n), f.Month.BoldedDates)
        Next
        ' Exactly three date folders prove that no other day got a copy.
        Assert.Equal(3, Directory.GetDirectories(Path.Combine(dir, "save")).Length)
    End Sub

    <Fact>
    Public Sub EditOpensFilledAndANewTimeMovesTheEvent()
        Dim f As FrmShedule = NewForm()
        Dim d As Date = Today.AddDays(4)
        AddOneTime(f, d, 8, 0, "walk")
        ' Edit acts on the selected row, so one must be selected first.
        f.ListView1.Items(0).Selected = True
        Dim shown As String = Nothing
        FillAddEvent(Sub(a)
                         ' This is captured when the dialog opens, to prove the dialog came
                         ' prefilled with the event's values.
                         shown = a._Desctiption.Text & " " & a._Time.Value.ToString("HH:mm") & " " & a._R_Popup.Checked
                         ' The new time 09:05 must replace the 08:00 event: one row, a new file,
                         ' and the old file gone.
                         a._Time.Value = d.AddHours(9).AddMinutes(5)
                         a.OK_Button.PerformClick()
                     End Sub)
        f.EditToolStripMenuItem.PerformClick()
        Assert.Equal("walk 08:00 True", shown)
        Assert.Equal({"09:05"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.True(File.Exists(FileOf(d, "09-05")))
        Assert.False(File.Exists(FileOf(d, "08-00")))

        AddOneTime(f, d, 10, 0, "tea", Sub(a)
                                           a._R_Run_Popup.Checked = True
                                           a._Exec.Text = "/bin/true"
                                       End Sub)
        f.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "10:00").Selected = True
        ' Pressing OK unchanged must keep the run-with-popup action and the program path, rather
        ' than reset them.
        FillAddEvent(Sub(a) a.OK_Button.PerformClick())
        f.EditToolStripMenuItem.PerformClick()
        Assert.Equal("10:00" & vbCrLf & "3" & vbCrLf & "tea" & vbCrLf & "/bin/true", File.ReadAllText(FileOf(d, "10-00")))
    End Sub

    <Fact>
    Public Sub RemoveTakesTheEventOffListAndDiskAndUnboldsAnEmptyDate()
        Dim f As FrmShedule = NewForm()
        Dim d As Date = Today.AddDays(5)
        AddOneTime(f, d, 8, 0, "a")
        AddOneTime(f, d, 10, 0, "b")
        f.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "08:00").Selected = True
        f.RemoveEventToolStripMenuItem.PerformClick()
        Assert.Single(f.ListView1.Items)
        Assert.False(File.Exists(FileOf(d, "08-00")))
        ' The date stays bold while one event remains on it.
        Assert.Contains(d, f.Month.BoldedDates)
        f.ListView1.Items(0).Selected = True
        f.RemoveEventToolStripMenuItem.PerformClick()
        Assert.Empty(f.ListView1.Items)
        Assert.DoesNotContain(d, f.Month.BoldedDates)
        ' Removing the last event also removes the date's folder.
        Assert.Empty(Directory.GetDirectories(Path.Combine(dir, "save")))
    End Sub

    <Fact>
    Public Sub DeleteAllRemovesTheDateOnYesAndKeepsItOnNo()
        Dim f As FrmShedule = NewForm()
        Dim d As Date = Today.AddDays(6)
        AddOneTime(f, d, 8, 0, "a")
        AddOneTime(f, d, 9, 0, "b")
        ' The message box is matched by its type name. "No" must keep both events.
        WhenOpen(Function(o) o.GetType().Name = "MessageBoxForm", Sub(o) Press(o, "No"))
        f.DeleteHisDateToolStripMenuItem.PerformClick()
        Assert.Equal(2, f.ListView1.Items.Count)
        WhenOpen(Function(o) o.GetType().Name = "MessageBoxForm", Sub(o) Press(o, "Yes"))
        f.DeleteHisDateToolStripMenuItem.PerformClick()
        Assert.Empty(f.ListView1.Items)
        Assert.DoesNotContain(d, f.Month.BoldedDates)
        Assert.Empty(Directory.GetDirectories(Path.Combine(dir, "save")))
    End Sub

    <Fact>
    Public Sub MassViewListsChecksDeletesAndGoesToTheSelectedDate()
        Dim f As FrmShedule = NewForm()
        ' Only "soon" falls within the week view. "later", twenty days out, is reached only
        ' through the month view.
        Dim soon As Date = Today.AddDays(1), later As Date = Today.AddDays(20)
        AddOneTime(f, soon, 8, 0, "soon")
        AddOneTime(f, later, 9, 30, "later")
        Dim rows As String() = Nothing
        WhenOpen(Function(o) TypeOf o Is MassView, Sub(o)
                                                       Dim m As MassView = CType(o, MassView)
                                                       rows = m.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()
                                                       ' Button1 checks every row and renames itself to
                                                       ' "UnCheck All". Button2 then deletes the checked
                                                       ' rows.
                                                       m.Button1.PerformClick()
                                                       Assert.True(m.ListView1.Items(0).Checked)
                                                       Assert.Equal("UnCheck All", m.Button1.Text)
                                                       m.Button2.PerformClick()
                                                       Assert.Empty(m.ListView1.Items)
                                                       ' Closing the dialog lets the modal menu call
                                                       ' return.
                                                       m.Close()
                                                   End Sub)
        f.WeekToolStripMenuItem.PerformClick()
        Assert.Equal({"soon"}, rows)
        Assert.False(File.Exists(FileOf(soon, "08-00")))
        Assert.DoesNotContain(soon, f.Month.BoldedDates)

        WhenOpen(Function(o) TypeOf o Is MassView, Sub(o)
                                                       Dim m As MassView = CType(o, MassView)
                                                       m.ListView1.Items(0).Selected = True
                                                       ' Button3 sends the main form to the selected row's
                                                       ' date. "soon" is already gone, so row 0 is "later".
                                                       m.Button3.PerformClick()
                                                   End Sub)
        f.MonthToolStripMenuItem.PerformClick()
        Assert.Equal(later, f.Month.SelectionStart.Date)
        Assert.Equal("later", f.ListView1.Items(0).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub DueEventsFireAndTheRestOfTheDayStaysSaved()
        ' The stubs folder lies five levels above the test output and goes first on PATH, so
        ' "Shutdown" resolves to the stub. The assertions below expect the stub to log each
        ' argument to SHUTDOWN_LOG as a line.
        Dim stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim log As String = Path.Combine(dir, "shutdown.log")
        Environment.SetEnvironmentVariable("SHUTDOWN_LOG", log)
        Dim script As String = Path.Combine(dir, "run.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ran > """ & Path.Combine(dir, "ran") & """" & vbLf)
        ' The script needs the execute bit before Process.Start can launch it.
        Process.Start("chmod", "+x " & script).WaitForExit()
        ' Past second 45, the test waits into the next minute so events set for Now.Minute stay
        ' due while they are added. At 12:00:50 this sleeps 11 s, to 12:01:01.
        If Now.Second > 45 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)

        Dim f As FrmShedule = NewForm("run")
        ' Half an hour off the due minute, the event never matches it; minute 40 gives 10.
        Dim other As Integer = (Now.Minute + 30) Mod 60
        AddOneTime(f, Today, Now.Hour, other, "stays")
        AddOneTime(f, Today, Now.Hour, Now.Minute, "run", Sub(a)
                                                              a._R_Run.Checked = True
                                                              a._Exec.Text = script
                                                          End Sub)
        ' Pumping messages lets the form's timer tick and run the script.
        PumpUntil(Function() File.Exists(Path.Combine(dir, "ran")))
        ' The fired event leaves the list, and only "stays" remains.
        PumpUntil(Function() f.ListView1.Items.Count = 1)
        Assert.True(File.Exists(FileOf(Today, Format(Now.Hour, "00") & "-" & Format(other, "00"), "run")))
        ' The date folder then holds only the other event's file.
        Assert.Single(Directory.GetFiles(Path.GetDirectoryName(FileOf(Today, "", "run"))))

        ' Each form gets its own save folder, so a later form does not load the earlier ones'
        ' events.
        f = NewForm("off")
        AddOneTime(f, Today, Now.Hour, Now.Minute, "log off", Sub(a) a._R_Logoff.Checked = True)
        PumpUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log) = "/l" & vbLf)

        f = NewForm("down")
        ' Shutting down shows Abord, and its button sends "/a". The log must therefore read /l,
        ' /s, /a in that order.
        WhenOpen(Function(o) TypeOf o Is Abord, Sub(o) CType(o, Abord).Button1.PerformClick())
        AddOneTime(f, Today, Now.Hour, Now.Minute, "shut down", Sub(a) a._R_ShutDown.Checked = True)
        PumpUntil(Function() File.ReadAllText(log) = "/l" & vbLf & "/s" & vbLf & "/a" & vbLf)
        Assert.Empty(f.ListView1.Items)
    End Sub

    <Fact>
    Public Sub CloseHidesShowHideTogglesAndExitEnds()
        Dim f As FrmShedule = NewForm()
        f.Close()
        ' Closing only hides the form; it is neither disposed nor removed.
        Assert.False(f.Visible)
        Assert.False(f.IsDisposed)
        f.ShowHideToolStripMenuItem.PerformClick()
        Assert.True(f.Visible)
        f.ShowHideToolStripMenuItem.PerformClick()
        Assert.False(f.Visible)
        f.ExitToolStripMenuItem.PerformClick()
        ' DoEvents lets the exit finish before the open forms are checked.
        Application.DoEvents()
        Assert.DoesNotContain(f, Application.OpenForms.Cast(Of Form))
        Assert.False(f.NotifyIcon1.Visible)
    End Sub

    ''' <summary>Adds a popup event (or what fill sets) through "New Event" and the dialog.</summary>
    Private Sub AddOneTime(ByVal f As FrmShedule, ByVal d As Date, ByVal hour As Integer, ByVal minute As Integer, ByVal desc As String, Optional ByVal fill As Action(Of AddEvent) = Nothing)
        ' The new event is added to the date selected here.
        f.Month.SelectionStart = d
        FillAddEvent(Sub(a)
                         ' d is a midnight, so this sets the event to the given hour and minute.
                         a._Time.Value = d.AddHours(hour).AddMinutes(minute)
                         a._Desctiption.Text = desc
                         If fill IsNot Nothing Then fill(a)
                         a.OK_Button.PerformClick()
                     End Sub)
        ' The menu shows AddEvent modally, and the timer from FillAddEvent fills it in and presses
        ' OK inside that modal loop.
        f.NewTimeToolStripMenuItem.PerformClick()
    End Sub

    Private Sub FillAddEvent(ByVal fill As Action(Of AddEvent))
        WhenOpen(Function(o) TypeOf o Is AddEvent, Sub(o) fill(CType(o, AddEvent)))
    End Sub

    ''' <summary>Hands the first open form that fits to act, from a timer on this thread, so it
    ''' reaches a dialog that the next call shows modally.</summary>
    Private Sub WhenOpen(ByVal fits As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        ' This forms timer ticks on the UI thread, so it keeps polling inside a modal dialog's
        ' message loop.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' Hidden forms are skipped, so a closed, hidden FrmShedule or a
                                ' finished dialog is not matched.
                                Dim found As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Visible AndAlso fits(o))
                                If found IsNot Nothing Then
                                    ' The timer is disposed before act runs, because act may open
                                    ' another modal dialog (as Button1 does). Without that, the
                                    ' tick would fire again inside it.
                                    tm.Dispose()
                                    act(found)
                                End If
                            End Sub
        tm.Start()
    End Sub

    Private Sub Press(ByVal box As Form, ByVal caption As String)
        ' First throws if no button has that caption.
        box.Controls.OfType(Of Button).First(Function(b) b.Text = caption).PerformClick()
    End Sub

    Private Sub PumpUntil(ByVal done As Func(Of Boolean))
        ' After ten seconds the loop gives up, and the final Assert reports the failure.
        Dim deadline As Date = Now.AddSeconds(10)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            ' The short sleep keeps the loop from spinning while the form's timer waits to fire.
            Threading.Thread.Sleep(20)
        End While
        Assert.True(done())
    End Sub
End Class
