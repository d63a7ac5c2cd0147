Namespace Shedule
''' <summary>
''' Holds every event, keyed in ev_Date by the date at 00:00:00 with that date's EVitem as value.
''' </summary>
Public Class ev
    Public ev_Date As New Hashtable
    ''' <summary>
    ''' The same date at midnight, e.g. 2024-05-03 07:30 gives 2024-05-03 00:00:00.
    ''' </summary>
    Public Shared Function NullTime(ByVal d As Date) As Date
        Return New Date(d.Year, d.Month, d.Day, 0, 0, 0)
    End Function
    ''' <summary>
    ''' Returns Nothing for a date with no entry. The time part of d is ignored.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal d As Date) As EVitem
        Get
            Dim k As Date = NullTime(d)
            If ev_Date.Contains(k) Then
                Return CType(ev_Date.Item(k), EVitem)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Files act under d's date at d's hour and minute, making the date's entry when it is new.
    ''' </summary>
    Sub add(ByVal d As Date, ByVal act As EVaction)
        Dim k As Date = NullTime(d)
        If Not ev_Date.Contains(k) Then
            ev_Date.Add(k, New EVitem)
        End If
        item(k)(d.Hour, d.Minute) = act
    End Sub

    Sub remove(ByVal d As Date)
        ev_Date.Remove(NullTime(d))
    End Sub

    Function contains(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer, ByVal hour As String, ByVal min As String) As Boolean
        Return Not getAct(year, month, day, hour, min) Is Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing when the date or the time holds no action.
    ''' </summary>
    Function getAct(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer, ByVal hour As String, ByVal min As String) As EVaction
        Dim e As EVitem = item(New Date(year, month, day))
        If e Is Nothing Then
            Return Nothing
        End If
        Return e(hour, min)
    End Function

    Sub ExecuteFile(ByVal path As String)
        Process.Start(path)
    End Sub
End Class
End Namespace
