' Stores scheduled actions per day: an EVitem maps "HH:MM" keys in a Hashtable to EVaction
' records. Each accessor pads a one-digit hour or minute with a leading zero before building the
' key, so "9","5" and "09","05" reach the same entry.
Namespace Shedule
Public Class EVitem
    Public ev_Time As New Hashtable
    Default Public Property item(ByVal Hour As String, ByVal Min As String) As EVaction
        Get
            Dim H As String = Hour
            Dim M As String = Min
            If Len(H) = 1 Then H = "0" & H
            If Len(M) = 1 Then M = "0" & M
            Dim e As String = H & ":" & M
            ' A missing key yields Nothing rather than an error, and contains relies on this.
            If ev_Time.Contains(e) Then
                Return CType(ev_Time.Item(e), EVaction)
            End If
            Return Nothing
        End Get
        Set(ByVal Value As EVaction)
            Dim H As String = Hour
            Dim M As String = Min
            If Len(H) = 1 Then H = "0" & H
            If Len(M) = 1 Then M = "0" & M
            Dim e As String = H & ":" & M
            ' Assigning through Item adds a new key or replaces the action already stored at that
            ' time.
            ev_Time.Item(e) = Value
        End Set
    End Property

    Function contains(ByVal Hour As String, ByVal Min As String)
        Return Not item(Hour, Min) Is Nothing
    End Function

    Sub remove(ByVal hour As String, ByVal min As String)
        Dim H As String = hour
        Dim M As String = min
        If Len(H) = 1 Then H = "0" & H
        If Len(M) = 1 Then M = "0" & M
        Dim e As String = H & ":" & M
        ' Removing a time that is not stored does nothing.
        If ev_Time.Contains(e) Then
            ev_Time.Remove(e)
        End If
    End Sub
End Class
Public Class EVaction
    Public Enum action
        run
        shutdown
        log_off
        run_popup
        popup
    End Enum
    Public Act As action
    Public Exec As String
    Public Desctiption As String
    Public Time As String
    ''' <summary>
    ''' Exec is optional and defaults to an empty string when omitted.
    ''' </summary>
    Public Sub New(ByVal act As action, ByVal desc As String, ByVal time As String, Optional ByVal exec As String = "")
        Me.Act = act
        Me.Exec = exec
        Me.Desctiption = desc
        Me.Time = time
    End Sub
End Class
End Namespace
