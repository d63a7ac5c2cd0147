''' <summary>
''' Checks the ev store through its public members. An action added at 07:05 is filed under the time
''' "07:05" and the date's midnight key. It is found by contains, getAct and the date's EVitem,
''' whether hour and minute come as numbers or unpadded strings, and is missed a minute or a day
''' off. Remove clears every time on the date.
''' </summary>
Public Class EvTests

    <Fact>
    Public Sub AddFilesUnderPaddedTimeThatContainsAndGetActFind()
        Dim store As New ev
        Dim act As New EVaction(EVaction.action.popup, "tea", "07:05")
        store.add(New Date(2030, 5, 3, 7, 5, 0), act)
        Assert.True(store.item(New Date(2030, 5, 3)).ev_Time.Contains("07:05"))
        Assert.True(store.contains(2030, 5, 3, 7, 5))
        Assert.Same(act, store.getAct(2030, 5, 3, "7", "5"))
        Assert.True(store(New Date(2030, 5, 3)).contains("7", "5"))
        Assert.False(store.contains(2030, 5, 3, 7, 6))
        Assert.False(store.contains(2030, 5, 4, 7, 5))
    End Sub

    <Fact>
    Public Sub ItemIgnoresTheTimeAndRemoveDropsTheWholeDate()
        Dim store As New ev
        store.add(New Date(2030, 5, 3, 9, 0, 0), New EVaction(EVaction.action.popup, "a", "09:00"))
        store.add(New Date(2030, 5, 3, 10, 30, 0), New EVaction(EVaction.action.popup, "b", "10:30"))
        ' Both adds share one EVitem, and the 18:45:12 query still reaches it because the indexer
        ' keys by midnight.
        Assert.Equal(2, store(New Date(2030, 5, 3, 18, 45, 12)).ev_Time.Count)
        Assert.Null(store(New Date(2030, 5, 4)))
        store.remove(New Date(2030, 5, 3, 12, 0, 0))
        Assert.Null(store(New Date(2030, 5, 3)))
        Assert.False(store.ev_Date.Contains(ev.NullTime(New Date(2030, 5, 3, 9, 0, 0))))
    End Sub

End Class
