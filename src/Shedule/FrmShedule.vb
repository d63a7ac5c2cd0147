' Manages a list of timed actions held in C_EV, keyed by day and time of day. The form lists the
' actions for the day selected in the calendar and shows every day that has actions in bold. open
' loads the save folder next to the executable when the form loads. Each add, edit or remove
' handler ends with ref_l, which redraws the list and by default calls save to rewrite the whole
' folder. Timer1 compares the current minute with the stored actions, runs the matching one, then
' removes it and saves. A close by the user only hides the window unless ok is True, so the form
' stays reachable through NotifyIcon1.
Imports System.IO
Namespace Shedule
Public Class FrmShedule
    ''' <summary>
    ''' These are the Win32 SetWindowPos insert-after values: -1 puts the window above all
    ''' non-topmost windows, and -2 moves it back behind them.
    ''' </summary>
    Private Const HWND_TOPMOST As Integer = -1
    Private Const HWND_NOTOPMOST As Integer = -2
    ''' <summary>
    ''' The window handle is passed as an Integer. PositionForm always passes flag &amp;H2
    ''' (SWP_NOMOVE), so the x and y arguments are ignored and only the z-order and size take
    ''' effect.
    ''' </summary>
    Public Declare Sub SetWindowPos Lib "User32" (ByVal h1 As Integer, ByVal h2 As Integer, _
         ByVal x As Integer, ByVal y As Integer, _
         ByVal cx As Integer, ByVal cy As Integer, _
         ByVal f As Integer)
    ''' <summary>
    ''' Single in-memory store of every action. The MassView dialogs are given this same instance,
    ''' so changes made there act on the same data that save writes.
    ''' </summary>
    Private C_EV As New ev
    ''' <summary>
    ''' Holds one subfolder per day, named year-month-day without zero padding. Each subfolder has
    ''' one .shd file per action, named hour-minute. open reads this folder, and save deletes and
    ''' rebuilds it.
    ''' </summary>
    Dim savef As String = Application.StartupPath & "\save"
    ''' <summary>
    ''' While False, a close started by the user hides the form instead of closing it. Nothing in
    ''' this form sets it to True.
    ''' </summary>
    Public ok As Boolean = False
    ''' <summary>
    ''' Makes the form topmost when PrePlan is True (the default) and non-topmost otherwise. The
    ''' size passed is the form's current size, so the window does not change size. Nothing is
    ''' assigned to the return value, so callers get 0.
    ''' </summary>
    Private Function PositionForm(ByVal Feuille As Form, Optional ByVal PrePlan As Boolean = True) As Long
        Dim Position As Long
        If PrePlan = True Then
            Position = HWND_TOPMOST
        Else
            Position = HWND_NOTOPMOST
        End If
        Call SetWindowPos(Feuille.Handle, Position, Feuille.Left, Feuille.Top, Feuille.Width, Feuille.Height, &H2)
    End Function

    ''' <summary>
    ''' Rebuilds C_EV and the bold days from the save folder, then redraws the list. Load calls it
    ''' after MinDate is set, so bolding a loaded day does not meet an unset calendar range.
    ''' </summary>
    Public Sub open()
        If System.IO.Directory.Exists(savef) Then
            For Each subdir In IO.Directory.GetDirectories(savef)
                Dim s() As String, date_y, date_m, date_d As String
                ' Splits a folder name such as "2024-3-5" on "-". A name with fewer than two
                ' dashes fails on s(1) or s(2) with an index error.
                s = Split(IO.Path.GetFileName(subdir), "-")
                date_y = s(0)
                date_m = s(1)
                date_d = s(2)
                ' The strings are converted implicitly to integers. A non-numeric part or an
                ' impossible day throws here, and the remaining folders are not loaded.
                Dim d As New Date(date_y, date_m, date_d)
                For Each f In System.IO.Directory.GetFiles(subdir, "*.shd")
                    ' The reader is closed before parsing, so a parse failure below does not leave
                    ' the file open.
                    Dim streamreader As New System.IO.StreamReader(f)
                    Dim content As String = streamreader.ReadToEnd
                    streamreader.Close()
                    Dim ss() As String, time As String()
                    Dim st_h, st_m As String
                    ss = Split(content, vbCrLf)
                    time = Split(ss(0), ":")
                    st_h = time(0)
                    st_m = time(1)
                    ' Only the minute is padded. A stored "9:5" becomes the Time "9:05", while the
                    ' hour keeps whatever width the file had.
                    If Len(st_m) = 1 Then
                        st_m = "0" & st_m
                    End If
                    Dim act As EVaction.action
                    ' The action is stored as its numeric enum value, which is what save's string
                    ' concatenation writes.
                    act = CInt(ss(1))
                    Dim desc As String = ss(2)
                    Dim exe As String = ""
                    ' The path is read only when the file has exactly four lines. A file of three
                    ' lines leaves exe empty.
                    If UBound(ss) = 3 Then
                        exe = ss(3)
                    End If
                    Dim tmp_d As New Date(d.Year, d.Month, d.Day, CInt(st_h), CInt(st_m), 0)
                    C_EV.add(tmp_d, New EVaction(act, desc, st_h & ":" & st_m, exe))
                    ' The day's bold mark is added and repainted once per file, so a day with
                    ' three actions is bolded three times.
                    Month.AddBoldedDate(d)
                    Month.UpdateBoldedDates()
                Next
            Next
        End If
        ' False is passed so the folder that was just read is not rewritten at once.
        ref_l(False)
    End Sub
    ''' <summary>
    ''' Rewrites storage from scratch, so the folder always mirrors the bold days and the matching
    ''' entries in C_EV at the time of the call.
    ''' </summary>
    Public Sub save()
        If Not System.IO.Directory.Exists(savef) Then
            'create dir
            System.IO.Directory.CreateDirectory(savef)
        End If
        'clear old file
        For Each sd In System.IO.Directory.GetDirectories(savef, "*.*", IO.SearchOption.AllDirectories)
            ' Directory.Delete without recursion throws when the folder is not empty. Files must
            ' therefore go before their folder, and all subfolders before savef itself.
            For Each f In System.IO.Directory.GetFiles(sd)
                System.IO.File.Delete(f)
            Next
            System.IO.Directory.Delete(sd)
        Next
        System.IO.Directory.Delete(savef)
        System.IO.Directory.CreateDirectory(savef)
        'save event
        For Each d As Date In Month.BoldedDates()
            ' Gives the same unpadded year-month-day name that open splits on "-".
            Dim subdir As String = savef & "\" & d.Year & "-" & d.Month & "-" & d.Day
            Dim stream As System.IO.StreamWriter
            System.IO.Directory.CreateDirectory(subdir)
            ' The indexer can return Nothing for a day with no entry, so only the folder is
            ' created in that case.
            If Not C_EV(d) Is Nothing Then
                For Each ev_act As EVaction In C_EV(d).ev_Time.Values
                    Dim t() As String
                    Dim writedata As String
                    t = Split(ev_act.Time, ":")
                    ' A Time of "07:30" gives the file "07-30.shd". File.Create overwrites a file
                    ' of the same name, so two actions with the same Time keep only the last one
                    ' written.
                    stream = New System.IO.StreamWriter(System.IO.File.Create(subdir & "\" & t(0) & "-" & t(1) & ".shd"))
                    ' Concatenating the enum writes its numeric value, which open reads back with
                    ' CInt. The line break between fields is vbCrLf, which matches open's split.
                    writedata = ev_act.Time & vbCrLf & ev_act.Act & vbCrLf & ev_act.Desctiption & vbCrLf & ev_act.Exec
                    stream.Write(writedata)
                    stream.Close()
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only the list is redrawn; nothing is saved for a change of selection.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles Month.DateChanged
        ref_l(False)
    End Sub


    ''' <summary>
    ''' Hides the tray icon so it does not stay in the notification area after the process ends.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        NotifyIcon1.Visible = False
    End Sub

    ''' <summary>
    ''' Only a close started by the user is cancelled, and the window is hidden instead.
    ''' Application.Exit, system shutdown and other reasons close the form normally.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not ok Then
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Visible = False
            End If
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When started with /startup, the window begins hidden in the tray. The hide is posted,
        ' because the Show that raised Load makes the window visible again once Load returns.
        If Command() = "/startup" Then
            BeginInvoke(New MethodInvoker(AddressOf Hide))
        End If
        ' Makes the form topmost for as long as it runs.
        PositionForm(Me)
        F1 = Me
        ' Places the form near the bottom-right corner of the whole screen bounds. For a 1920x1080
        ' screen and a 300x400 form, the location is (1617, 647).
        Me.Location = New Point(My.Computer.Screen.Bounds.Width - Me.Width - 3, My.Computer.Screen.Bounds.Height - Me.Height - 33)
        ' The value from ev.NullTime is used as both today and MinDate, so days before it cannot
        ' be selected.
        Dim d As Date = ev.NullTime(Now)
        Month.TodayDate = d
        Month.MinDate = d
        open()

    End Sub
#Region "add event"
    ''' <summary>
    ''' Shows the actions of the selected day as time and description rows, and saves unless False
    ''' is passed. The lookup uses ev.NullTime of SelectionStart, the same form of key used when
    ''' deleting a whole day.
    ''' </summary>
    Sub ref_l(Optional ByVal save As Boolean = True)
        Dim d As Date = ev.NullTime(Month.SelectionStart)
        ListView1.Items.Clear()
        If C_EV.ev_Date.Contains(d) Then
            Dim item As EVitem = C_EV(d)
            For Each t As EVaction In item.ev_Time.Values
                Dim listitem As New ListViewItem(t.Time)
                listitem.SubItems.Add(t.Desctiption)
                ListView1.Items.Add(listitem)
            Next
        End If
        If save Then
            Me.save()
        End If
    End Sub
    ''' <summary>
    ''' Adds either a single action on the selected day or a repeating series up to an end date,
    ''' depending on the dialog's radio buttons.
    ''' </summary>
    Private Sub NewTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewTimeToolStripMenuItem.Click
        Dim addevenform As New AddEvent
        ' The title shows the weekday name followed by month/day, for example "Monday 3/5(MM/DD)".
        addevenform._Title.Text = Month.SelectionStart.DayOfWeek.ToString & " " & Month.SelectionStart.Month & "/" & Month.SelectionStart.Day & "(MM/DD)"
        If addevenform.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The selected day is bolded on OK in both modes, even when the repeat interval
            ' matches none of the cases below.
            Month.AddBoldedDate(Month.SelectionStart.Date)
            If addevenform._R_OneTime.Checked Then
                Dim d As Date = Month.SelectionStart
                Month.UpdateBoldedDates()
                'add event acation
                Dim evact As EVaction.action
                ' The last checked radio button wins. If none is checked, evact keeps the enum's
                ' default value 0.
                If addevenform._R_Run.Checked Then evact = EVaction.action.run
                If addevenform._R_Logoff.Checked Then evact = EVaction.action.log_off
                If addevenform._R_ShutDown.Checked Then evact = EVaction.action.shutdown
                If addevenform._R_Run_Popup.Checked Then evact = EVaction.action.run_popup
                If addevenform._R_Popup.Checked Then evact = EVaction.action.popup

                ' add event time
                Dim evdate As New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)

                ' add event
                Dim h As String = addevenform._Time.Value.Hour
                ' The hour and minute are padded to two digits. Hour 7 and minute 5 give "07:05",
                ' the form that save turns into the file name "07-05.shd".
                Dim hs As String = addevenform._Time.Value.Minute
                If Len(h) = 1 Then
                    h = "0" & h
                End If
                If Len(hs) = 1 Then
                    hs = "0" & hs
                End If
                Dim evact_time = h & ":" & hs
                Dim evnew As EVaction = New EVaction(evact, addevenform._Desctiption.Text, evact_time, addevenform._Exec.Text)

                ' evdate carries both the day and the picked time, and evnew holds the same time
                ' as text.
                C_EV.add(evdate, evnew)

                ' apply
                ref_l()
            End If

            ' The repeat steps from the selected day, with time stripped, up to the end date
            ' inclusive. Do...Loop While runs the body once before testing, so the selected day
            ' always gets an action, even when the end date is earlier.
            If addevenform._R_Repeat.Checked Then
                Dim s As String
                Dim eve As EVaction.action
                Dim eve_dated As New Date
                Dim t As String
                Dim evedate As New Date
                Dim evet As String
                Dim ev_time As String
                Dim new_ev As EVaction

                ' Both ends go through ev.NullTime, so the loop compares days only and the
                ' picker's time of day does not cut off the last step.
                Dim end_d As Date = ev.NullTime(addevenform._EachEnd.Value)
                Dim d As Date = ev.NullTime(Month.SelectionStart)
                ' The combo's text is matched literally. Any other text adds no actions, and only
                ' the bold mark from the OK branch remains.
                Select Case addevenform._EachCombo.SelectedItem
                    Case "each day"
                        ' Daily: from day 10 to day 12, actions are added on days 10, 11 and 12.
                        Do
                            Month.AddBoldedDate(d)
                            If addevenform._R_Run.Checked Then
                                eve = EVaction.action.run
                            End If
                            If addevenform._R_Logoff.Checked Then
                                eve = EVaction.action.log_off
                            End If
                            If addevenform._R_ShutDown.Checked Then
                                eve = EVaction.action.shutdown
                            End If
                            If addevenform._R_Run_Popup.Checked Then
                                eve = EVaction.action.run_popup
                            End If
                            If addevenform._R_Popup.Checked Then
                                eve = EVaction.action.popup
                            End If
                            eve_dated = New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)
                            s = CType(addevenform._Time.Value.Hour, String)
                            t = CType(addevenform._Time.Value.Minute, String)
                            If Len(s) = 1 Then
                                s = "0" & s
                            End If
                            If Len(t) = 1 Then
                                t = "0" & t
                            End If
                            ev_time = s & ":" & t
                            new_ev = New EVaction(eve, addevenform._Desctiption.Text, ev_time, addevenform._Exec.Text)
                            C_EV.add(eve_dated, new_ev)
                            d = d.AddDays(1)
                        Loop While d <= end_d
                        ' The bold marks are repainted once after the loop. ref_l then redraws the
                        ' list and saves the whole series in one pass.
                        Month.UpdateBoldedDates()
                        ref_l()
                    ' Every second day: from day 10 with the end on day 13, actions fall on days
                    ' 10 and 12.
                    Case "each 2 day"
                        Do
                            Month.AddBoldedDate(d)
                            If addevenform._R_Run.Checked Then
                                eve = EVaction.action.run
                            End If
                            If addevenform._R_Logoff.Checked Then
                                eve = EVaction.action.log_off
                            End If
                            If addevenform._R_ShutDown.Checked Then
                                eve = EVaction.action.shutdown
                            End If
                            If addevenform._R_Run_Popup.Checked Then
                                eve = EVaction.action.run_popup
                            End If
                            If addevenform._R_Popup.Checked Then
                                eve = EVaction.action.popup
                            End If
                            evedate = New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)
                            evet = CType(addevenform._Time.Value.Hour, String)
                            t = CType(addevenform._Time.Value.Minute, String)
                            If Len(evet) = 1 Then
                                evet = "0" & evet
                            End If
                            If Len(t) = 1 Then
                                t = "0" & t
                            End If
                            ev_time = evet & ":" & t
                            new_ev = New EVaction(eve, addevenform._Desctiption.Text, ev_time, addevenform._Exec.Text)
                            C_EV.add(evedate, new_ev)
                            ' Steps two days from the last added day, so the series keeps its
                            ' parity through month ends.
                            d = d.AddDays(2)
                        Loop While d <= end_d
                        Month.UpdateBoldedDates()
                        ref_l()
                    ' Weekly on the selected weekday, stepping seven days.
                    Case "each week"
                        Do
                            Month.AddBoldedDate(d)
                            If addevenform._R_Run.Checked Then
                                eve = EVaction.action.run
                            End If
                            If addevenform._R_Logoff.Checked Then
                                eve = EVaction.action.log_off
                            End If
                            If addevenform._R_ShutDown.Checked Then
                                eve = EVaction.action.shutdown
                            End If
                            If addevenform._R_Run_Popup.Checked Then
                                eve = EVaction.action.run_popup
                            End If
                            If addevenform._R_Popup.Checked Then
                                eve = EVaction.action.popup
                            End If
                            evedate = New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)
                            s = CType(addevenform._Time.Value.Hour, String)
                            t = CType(addevenform._Time.Value.Minute, String)
                            If Len(s) = 1 Then
                                s = "0" & s
                            End If
                            If Len(t) = 1 Then
                                t = "0" & t
                            End If
                            ev_time = s & ":" & t
                            new_ev = New EVaction(eve, addevenform._Desctiption.Text, ev_time, addevenform._Exec.Text)
                            C_EV.add(evedate, new_ev)
                            d = d.AddDays(7)
                        Loop While d <= end_d
                        Month.UpdateBoldedDates()
                        ref_l()
                    ' Every fourteen days from the selected day.
                    Case "each 2 week"
                        Do
                            Month.AddBoldedDate(d)
                            If addevenform._R_Run.Checked Then
                                eve = EVaction.action.run
                            End If
                            If addevenform._R_Logoff.Checked Then
                                eve = EVaction.action.log_off
                            End If
                            If addevenform._R_ShutDown.Checked Then
                                eve = EVaction.action.shutdown
                            End If
                            If addevenform._R_Run_Popup.Checked Then
                                eve = EVaction.action.run_popup
                            End If
                            If addevenform._R_Popup.Checked Then
                                eve = EVaction.action.popup
                            End If
                            evedate = New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)
                            s = CType(addevenform._Time.Value.Hour, String)
                            t = CType(addevenform._Time.Value.Minute, String)
                            If Len(s) = 1 Then
                                s = "0" & s
                            End If
                            If Len(t) = 1 Then
                                t = "0" & t
                            End If
                            ev_time = s & ":" & t
                            new_ev = New EVaction(eve, addevenform._Desctiption.Text, ev_time, addevenform._Exec.Text)
                            C_EV.add(evedate, new_ev)
                            d = d.AddDays(14)
                        Loop While d <= end_d
                        Month.UpdateBoldedDates()
                        ref_l()
                    ' AddMonths clamps to the last day of a shorter month. A start on day 31 drops
                    ' to day 30 or less, and later steps keep that smaller day.
                    Case "each month"
                        Do
                            Month.AddBoldedDate(d)
                            If addevenform._R_Run.Checked Then
                                eve = EVaction.action.run
                            End If
                            If addevenform._R_Logoff.Checked Then
                                eve = EVaction.action.log_off
                            End If
                            If addevenform._R_ShutDown.Checked Then
                                eve = EVaction.action.shutdown
                            End If
                            If addevenform._R_Run_Popup.Checked Then
                                eve = EVaction.action.run_popup
                            End If
                            If addevenform._R_Popup.Checked Then
                                eve = EVaction.action.popup
                            End If
                            evedate = New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)
                            s = CType(addevenform._Time.Value.Hour, String)
                            t = CType(addevenform._Time.Value.Minute, String)
                            If Len(s) = 1 Then
                                s = "0" & s
                            End If
                            If Len(t) = 1 Then
                                t = "0" & t
                            End If
                            ev_time = s & ":" & t
                            new_ev = New EVaction(eve, addevenform._Desctiption.Text, ev_time, addevenform._Exec.Text)
                            C_EV.add(evedate, new_ev)
                            d = d.AddMonths(1)
                        Loop While d <= end_d
                        Month.UpdateBoldedDates()
                        ref_l()
                    ' Every two months, with the same end-of-month clamping as the monthly case.
                    Case "each 2 month"
                        Do
                            Month.AddBoldedDate(d)
                            If addevenform._R_Run.Checked Then
                                eve = EVaction.action.run
                            End If
                            If addevenform._R_Logoff.Checked Then
                                eve = EVaction.action.log_off
                            End If
                            If addevenform._R_ShutDown.Checked Then
                                eve = EVaction.action.shutdown
                            End If
                            If addevenform._R_Run_Popup.Checked Then
                                eve = EVaction.action.run_popup
                            End If
                            If addevenform._R_Popup.Checked Then
                                eve = EVaction.action.popup
                            End If
                            evedate = New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)
                            s = CType(addevenform._Time.Value.Hour, String)
                            t = CType(addevenform._Time.Value.Minute, String)
                            If Len(s) = 1 Then
                                s = "0" & s
                            End If
                            If Len(t) = 1 Then
                                t = "0" & t
                            End If
                            ev_time = s & ":" & t
                            new_ev = New EVaction(eve, addevenform._Desctiption.Text, ev_time, addevenform._Exec.Text)
                            C_EV.add(evedate, new_ev)
                            d = d.AddMonths(2)
                        Loop While d <= end_d
                        Month.UpdateBoldedDates()
                        ref_l()
                    ' Every six months, with the same end-of-month clamping.
                    Case "each 6 month"
                        Do
                            Month.AddBoldedDate(d)
                            If addevenform._R_Run.Checked Then
                                eve = EVaction.action.run
                            End If
                            If addevenform._R_Logoff.Checked Then
                                eve = EVaction.action.log_off
                            End If
                            If addevenform._R_ShutDown.Checked Then
                                eve = EVaction.action.shutdown
                            End If
                            If addevenform._R_Run_Popup.Checked Then
                                eve = EVaction.action.run_popup
                            End If
                            If addevenform._R_Popup.Checked Then
                                eve = EVaction.action.popup
                            End If
                            evedate = New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)
                            s = CType(addevenform._Time.Value.Hour, String)
                            t = CType(addevenform._Time.Value.Minute, String)
                            If Len(s) = 1 Then
                                s = "0" & s
                            End If
                            If Len(t) = 1 Then
                                t = "0" & t
                            End If
                            ev_time = s & ":" & t
                            new_ev = New EVaction(eve, addevenform._Desctiption.Text, ev_time, addevenform._Exec.Text)
                            C_EV.add(evedate, new_ev)
                            d = d.AddMonths(6)
                        Loop While d <= end_d
                        Month.UpdateBoldedDates()
                        ref_l()
                    ' AddYears moves a start on 29 February to 28 February in non-leap years, and
                    ' later years keep day 28.
                    Case "each year"
                        Do
                            Month.AddBoldedDate(d)
                            If addevenform._R_Run.Checked Then
                                eve = EVaction.action.run
                            End If
                            If addevenform._R_Logoff.Checked Then
                                eve = EVaction.action.log_off
                            End If
                            If addevenform._R_ShutDown.Checked Then
                                eve = EVaction.action.shutdown
                            End If
                            If addevenform._R_Run_Popup.Checked Then
                                eve = EVaction.action.run_popup
                            End If
                            If addevenform._R_Popup.Checked Then
                                eve = EVaction.action.popup
                            End If
                            evedate = New Date(d.Year, d.Month, d.Day, addevenform._Time.Value.Hour, addevenform._Time.Value.Minute, 0)
                            s = CType(addevenform._Time.Value.Hour, String)
                            t = CType(addevenform._Time.Value.Minute, String)
                            If Len(s) = 1 Then
                                s = "0" & s
                            End If
                            If Len(t) = 1 Then
                                t = "0" & t
                            End If
                            ev_time = s & ":" & t
                            new_ev = New EVaction(eve, addevenform._Desctiption.Text, ev_time, addevenform._Exec.Text)
                            C_EV.add(evedate, new_ev)
                            d = d.AddYears(1)
                        Loop While d <= end_d
                        Month.UpdateBoldedDates()
                        ref_l()
                End Select
            End If
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Deletes every action on the selected day after a Yes/No confirmation. Nothing happens when
    ''' C_EV has no entry for that day, even if the day is bolded.
    ''' </summary>
    Private Sub DeleteHisDateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteHisDateToolStripMenuItem.Click
        Dim d As Date
        If MsgBox("Are you sure you wanth to delete all event in this date?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            d = Month.SelectionStart
            Dim t As Date = ev.NullTime(d.Date)
            If C_EV.ev_Date.Contains(t) Then
                ' The entry, the bold mark and, through ref_l, the day's folder are all removed,
                ' so the day stays gone after the next start.
                C_EV.remove(t)
                Month.RemoveBoldedDate(t)
                Month.UpdateBoldedDates()
                ref_l()
            End If
        End If
    End Sub
#Region "edit event"
    ''' <summary>
    ''' Opens the selected list row in AddEvent, pre-filled with the stored values, and replaces the
    ''' action when the dialog returns OK.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.SelectedItems.Count > 0 Then
            Dim litem As ListViewItem = ListView1.SelectedItems(0)
            Dim s As String = litem.Text
            ' The row text is the action's Time, for example "07:05". Its two parts are passed as
            ' strings to look up and later remove the action.
            Dim h() As String = Split(s, ":")
            Dim item As EVitem = C_EV(Month.SelectionStart)
            Dim it As EVaction = item(h(0), h(1))
            Dim f As New AddEvent
            f.Text = "Edit Event"
            f._Time.Value = New Date(Month.SelectionStart.Year, Month.SelectionStart.Month, Month.SelectionStart.Day, h(0), h(1), 0)
            f._Desctiption.Text = it.Desctiption
            ' The program path is shown only for the two action kinds that run a program.
            Select Case it.Act
                Case EVaction.action.log_off
                    f._R_Logoff.Checked = True
                Case EVaction.action.run
                    f._R_Run.Checked = True
                    f._Exec.Text = it.Exec
                Case EVaction.action.shutdown
                    f._R_ShutDown.Checked = True
                Case EVaction.action.popup
                    f._R_Popup.Checked = True
                Case EVaction.action.run_popup
                    f._R_Run_Popup.Checked = True
                    f._Exec.Text = it.Exec
            End Select
            f._Title.Text = Month.SelectionStart.DayOfWeek.ToString & " " & Month.SelectionStart.Month & "/" & Month.SelectionStart.Day & "(MM/DD)"
            ' On OK the dialog's one-time and repeat choices are ignored; the result is always a
            ' single action on the selected day.
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Month.AddBoldedDate(Month.SelectionStart.Date)
                Month.UpdateBoldedDates()
                Dim evact As EVaction.action
                If f._R_Run.Checked Then evact = EVaction.action.run
                If f._R_Logoff.Checked Then evact = EVaction.action.log_off
                If f._R_ShutDown.Checked Then evact = EVaction.action.shutdown
                If f._R_Run_Popup.Checked Then evact = EVaction.action.run_popup
                If f._R_Popup.Checked Then evact = EVaction.action.popup
                Dim evdate As New Date(Month.SelectionStart.Year, Month.SelectionStart.Month, Month.SelectionStart.Day, f._Time.Value.Hour, f._Time.Value.Minute, 0)
                ' Formats the new time as "HH:mm", the same two-digit form the add path builds by
                ' hand.
                Dim evact_time = f._Time.Value.ToString("HH:mm")
                Dim evnew As EVaction = New EVaction(evact, f._Desctiption.Text, evact_time, f._Exec.Text)
                ' The old action is removed before the new one is added, so changing only the
                ' description does not leave two actions at the same time. The first ref_l saves
                ' the state without the old action, and the second saves it with the new one.
                item.remove(h(0), h(1))
                ref_l()
                C_EV.add(evdate, evnew)
                'edit
                ref_l()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected row's action from the selected day. When that leaves the day empty, the
    ''' bold mark is removed, so save no longer writes a folder for it.
    ''' </summary>
    Private Sub RemoveEventToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveEventToolStripMenuItem.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim litem As ListViewItem = ListView1.SelectedItems(0)
            Dim s As String = litem.Text
            Dim h() As String = Split(s, ":")
            Dim item As EVitem = C_EV(Month.SelectionStart)
            item.remove(h(0), h(1))
            If item.ev_Time.Count = 0 Then
                Month.RemoveBoldedDate(Month.SelectionStart)
                Month.UpdateBoldedDates()
            End If
            ref_l()
        End If
    End Sub
#End Region
#Region "excute event"
    ''' <summary>
    ''' Holds the last minute that fired, as unpadded "H:M" text such as "9:5". If the timer ticks
    ''' more than once in a minute, the action does not run twice.
    ''' </summary>
    Dim last As String
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim t As String = CType(Now.Hour, String) & ":" & CType(Now.Minute, String)
        If t <> last Then
            ' contains takes numbers, while getAct and remove take the hour and minute as unpadded
            ' strings built from Now.
            If C_EV.contains(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute) Then
                Dim evt As EVaction = C_EV.getAct(Now.Year, Now.Month, Now.Day, CType(Now.Hour, String), CType(Now.Minute, String))
                Select Case evt.Act
                    Case EVaction.action.log_off
                        last = t
                        ' Runs the Windows shutdown tool with /l to log off.
                        Process.Start("Shutdown", "/l")
                    Case EVaction.action.run
                        last = t
                        C_EV.ExecuteFile(evt.Exec)
                    Case EVaction.action.shutdown
                        ' Starts a system shutdown with /s, then opens Abord modally. The timer's
                        ' later ticks wait until that dialog closes.
                        Process.Start("Shutdown", "/s")
                        Dim frmAbord As New Abord
                        last = t
                        frmAbord.ShowDialog()
                    Case EVaction.action.run_popup
                        last = t
                        C_EV.ExecuteFile(evt.Exec)
                        ' A popup's caption shows the weekday name and day/month, for example
                        ' "Monday 5/3(D/M)".
                        MsgBox(evt.Desctiption, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, CType(Now.DayOfWeek, String) & " " & CType(Now.Day, String) & "/" & CType(Now.Month, String) & "(D/M)")
                    Case EVaction.action.popup
                        last = t
                        MsgBox(evt.Desctiption, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, CType(Now.DayOfWeek, String) & " " & CType(Now.Day, String) & "/" & CType(Now.Month, String) & "(D/M)")
                End Select
                ' After firing, the event is taken out of today's entry, and ref_l then saves, so
                ' a fired event is not loaded again on the next start.
                ' The fired minute is t, since Now may have moved on while a dialog was open.
                Dim d As New Date(Now.Year, Now.Month, Now.Day)
                ' Split(t, ":") gives the hour and minute of the fired minute as strings, matching
                ' the form getAct used.
                C_EV(d).remove(Split(t, ":")(0), Split(t, ":")(1))
                ' An empty day loses its bold mark, so the ref_l that follows writes no folder for
                ' it.
                If C_EV(d).ev_Time.Count = 0 Then
                    Month.RemoveBoldedDate(d)
                    Month.UpdateBoldedDates()
                End If
                ref_l()
            End If
        End If
    End Sub
#End Region
#Region "menu"
    ''' <summary>
    ''' Reuses the double-click handler, which reads only the list selection and ignores both
    ''' arguments, so passing Nothing is enough.
    ''' </summary>
    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        ListView1_MouseDoubleClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Each view opens MassView modally with this form and the shared C_EV, and differs only in the
    ''' ViewType chosen.
    ''' </summary>
    Private Sub WeekToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WeekToolStripMenuItem.Click
        Dim mass As New MassView
        mass.frm1 = Me
        mass.View = MassView.ViewType.week
        mass.ev = C_EV
        mass.ShowDialog()
    End Sub

    Private Sub MonthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonthToolStripMenuItem.Click
        Dim mass As New MassView
        mass.frm1 = Me
        mass.View = MassView.ViewType.month
        mass.ev = C_EV
        mass.ShowDialog()
    End Sub

    Private Sub YearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YearToolStripMenuItem.Click
        Dim mass As New MassView
        mass.frm1 = Me
        mass.View = MassView.ViewType.year
        mass.ev = C_EV
        mass.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggles the window. Because a user close only hides the form, this is the way to bring it
    ''' back.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        If Not Me.Visible Then
            Me.Visible = True
        Else
            Me.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Application.Exit raises FormClosing with a reason other than UserClosing, so the
    ''' hide-on-close handler lets the form close. The tray icon is hidden first.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Uses the same toggle as a double-click on the tray icon.
    ''' </summary>
    Private Sub ShowHideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideToolStripMenuItem.Click
        NotifyIcon1_MouseDoubleClick(Nothing, Nothing)
    End Sub
#End Region

End Class
End Namespace
