' Lists the scheduled actions held in ev as rows grouped by day, covering every stored day before
' a cutoff one week, month or year ahead. View and ev must be set before the form loads, and frm1
' before any button is used. Each row keeps its full date and time in Tag, and the delete and
' go-to buttons read that Tag back.
Namespace Shedule
Public Class MassView
    Public Enum ViewType
        week
        month
        year
    End Enum
    Public View As ViewType
    Public frm1 As FrmShedule
    Public ev As ev
    Private Sub MassView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The cutoff starts from ev.NullTime(Now) and is moved forward by whichever of the three
        ' View cases below matches.
        Dim startdate As Date = ev.NullTime(Now)
        Text &= View.ToString

        If View = ViewType.month Then
            startdate = startdate.AddMonths(1)
        End If

        If View = ViewType.week Then
            startdate = startdate.AddDays(7)
        End If

        If View = ViewType.year Then
            startdate = startdate.AddYears(1)
        End If

        For Each k As Date In ev.ev_Date.Keys
            ' Only an upper bound is applied, so earlier stored days are listed too.
            If k < startdate Then
                Dim name As String = k.Year & "\" & k.Month & "\" & k.Day
                Dim g1 As New ListViewGroup(name, HorizontalAlignment.Left)
                g1.Name = k.Year & k.Month & k.Day
                ListView1.Groups.Add(g1)
                Dim r1 As EVitem = ev.item(k)
                For Each evA As EVaction In r1.ev_Time.Values
                    Dim item As New ListViewItem(evA.Time)
                    item.SubItems.Add(evA.Desctiption)
                    item.SubItems.Add(evA.Act.ToString)
                    item.SubItems.Add(name)
                    item.Group = g1
                    ' evA.Time must be hour:minute text: "09:05" splits into "09" and "05", which
                    ' convert to 9 and 5 for the Date stored in Tag.
                    Dim A() As String = Split(evA.Time, ":")
                    item.Tag = New Date(k.Year, k.Month, k.Day, A(0), A(1), 0)
                    ListView1.Items.Add(item)
                Next
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim check As Boolean = True
        ' The button caption holds the toggle state, and each click flips it to the opposite
        ' caption.
        If Button1.Text = "Check All" Then
            check = True
            Button1.Text = "UnCheck All"
        Else
            check = False
            Button1.Text = "Check All"
        End If

        For Each item As ListViewItem In ListView1.Items
            item.Checked = check
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        For Each item As ListViewItem In ListView1.CheckedItems
            Dim d As Date = ev.NullTime(item.Tag)
            Dim d2 As Date = CDate(item.Tag)
            Dim hour As String = d2.Hour
            Dim min As String = d2.Minute
            ' Pads to the two-digit form EVitem builds its keys from, so 9 and 5 become "09" and
            ' "05".
            If Len(hour) = 1 Then hour = "0" & hour
            If Len(min) = 1 Then min = "0" & min
            ev.item(d).remove(hour, min)
            ' Once a day has no actions left, its bolding on frm1.Month is cleared.
            If ev.item(d).ev_Time.Count = 0 Then
                frm1.Month.RemoveBoldedDate(d)
                frm1.Month.UpdateBoldedDates()
            End If
            item.Remove()
        Next
        frm1.ref_l(True)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ListView1.SelectedItems.Count = 1 Then
            Dim d As Date = ListView1.SelectedItems(0).Tag
            ' MinDate is lowered first so the chosen date never lies below the calendar's allowed
            ' range.
            If d < frm1.Month.MinDate Then frm1.Month.MinDate = d
            frm1.Month.SelectionStart = d
            Close()
        End If
    End Sub
End Class
End Namespace
