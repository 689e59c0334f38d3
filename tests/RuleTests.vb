' The rules that the result tiles rest on.
Public Class RuleTests

    ''' <summary>
    ''' This window is made directly and never shown; the tests call only its formatting functions.
    ''' </summary>
    Private ReadOnly window As New wTV

    <Fact>
    Public Sub RuntimeIsShownInMinutesAndSeconds()
        ' 185 seconds are 3 full minutes (180 seconds) and 5 seconds left over.
        Assert.Equal("3min 5sec", window.getRuntimeString("185"))
        Assert.ThrowsAny(Of InvalidCastException)(Function() window.getRuntimeString("n/a"))
    End Sub

    ''' <summary>
    ''' 3570 s (59.5 min) gives 1 hour; a month here is 30 days (2592000 s) and a year is 360 days
    ''' (31104000 s).
    ''' </summary>
    <Theory>
    <InlineData(1, "1 second ago")>
    <InlineData(30, "30 seconds ago")>
    <InlineData(60, "1 minute ago")>
    <InlineData(150, "2 minutes ago")>
    <InlineData(3570, "1 hour ago")>
    <InlineData(30000, "8 hours ago")>
    <InlineData(86400, "1 day ago")>
    <InlineData(2592000 * 3, "3 months ago")>
    <InlineData(31104000, "1 year ago")>
    <InlineData(31104000 * 3, "3 years ago")>
    Public Sub AddedSaysHowLongAgoInTheLargestRoundedUnit(ByVal seconds As Integer, ByVal expected As String)
        Assert.Equal(expected, window.getShortDateString(Now.AddSeconds(-seconds).ToString("o")))
    End Sub

End Class
