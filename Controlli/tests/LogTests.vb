Imports Controlli

Public Class LogTests
    <Fact>
    Public Sub QueueReturnsOldestFirstAndDropsBeyondItsSize()
        ' With size 2, the third event pushes out the first. Entries return oldest first, each
        ' ending "] : " plus the text, and an empty queue gives "".
        Dim log As New clsLog(2)
        log.addEvent("first")
        log.addEvent("second")
        log.addEvent("third")
        Assert.EndsWith("] : second", log.getLog())
        Assert.EndsWith("] : third", log.getLog())
        Assert.Equal("", log.getLog())
    End Sub
End Class
