' The add-in's jobs, each run through its own start: ThisAddIn loaded into a stand-in PowerPoint
' presentation of three slides with the second shown, as the host example does. The search and
' thumbnails need the video service stand-in, with http_proxy pointing at it (see test.sh).
Public Class AddInTests
    Implements IDisposable

    Private ReadOnly pres As PowerPoint.Presentation
    Private ReadOnly window As wTV
    Private ReadOnly browser As AxSHDocVw.AxWebBrowser

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own three-slide
    ''' presentation, with the second slide shown, and a fresh add-in window.
    ''' </summary>
    Public Sub New()
        Dim app As New PowerPoint.Application
        pres = app.Presentations.Add()
        For index As Integer = 1 To 3
            pres.Slides.Add(index, PowerPoint.PpSlideLayout.ppLayoutBlank)
        Next
        app.ActiveWindow.View.GotoSlide(2)
        Call New ThisAddIn(app).Startup()
        ' Startup returns nothing, so the window it shows is found among the open forms; Last
        ' takes the newest, should an earlier one still be open.
        window = Application.OpenForms.OfType(Of wTV)().Last()
        ' Only the window's direct controls are searched, and Single fails unless exactly one
        ' browser sits there.
        browser = window.Controls.OfType(Of AxSHDocVw.AxWebBrowser)().Single()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        window.Close()
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        ' Searches nested controls by name; Single fails if a name is missing or used twice, so
        ' renaming a control breaks these helpers.
        Return CType(window.Controls.Find(name, True).Single(), T)
    End Function

    ' Searches as a user does: keywords, the three filter boxes, then the Search button.
    Private Function Search(ByVal keywords As String, Optional ByVal length As String = Nothing, Optional ByVal quality As String = Nothing, Optional ByVal cost As String = Nothing) As ListView
        Find(Of TextBox)("TextBox1").Text = keywords
        ' Setting Nothing clears a box, so a filter that is left out is not used in the search.
        Find(Of ComboBox)("ComboBox1").SelectedItem = length
        Find(Of ComboBox)("ComboBox4").SelectedItem = quality
        Find(Of ComboBox)("ComboBox3").SelectedItem = cost
        ' PerformClick runs the click handler on this thread before it returns, and the list is
        ' read straight after, so the tests rely on the search finishing inside the handler.
        Find(Of Button)("Button1").PerformClick()
        Return Find(Of ListView)("ListView1")
    End Function

    Private Function Lines(ByVal item As ListViewItem) As String()
        ' The first subitem is the item's own text, so this gives the Title line followed by the
        ' other lines.
        Return item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()
    End Function

    Private Shared Sub DoubleClick(ByVal list As ListView)
        ' OnMouseDoubleClick is protected, so it is called through reflection, as a left double
        ' click at (10, 10); the tests select the item to play beforehand.
        GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0)})
    End Sub

    <Fact>
    Public Sub StartOpensTheWindowOnThePlayerPage()
        Assert.True(window.Visible)
        Assert.Equal("http://www.videoaddin.example/Truveo.htm", browser.LocationURL)
    End Sub

    ''' <summary>
    ''' "ocean &amp; reefs" gives only 1003, where "OCEAN" alone gives four ids, so the words after
    ''' the ampersand must reach the service as part of the query.
    ''' </summary>
    <Theory>
    <InlineData("ocean", "Short", "Excellent", "Free", "1001")>
    <InlineData("", "Medium", "Good", "Subscription", "1002")>
    <InlineData("", "Long", "Fair", "Rent", "1003")>
    <InlineData("", "(none)", "Poor", "Buy", "1004")>
    <InlineData("OCEAN", Nothing, Nothing, Nothing, "1001 1002 1003 1007")>
    <InlineData("ocean & reefs", Nothing, Nothing, Nothing, "1003")>
    Public Sub SearchListsTheFlashVideosWithAnEmbedTagThatMatch(ByVal keywords As String, ByVal length As String, ByVal quality As String, ByVal cost As String, ByVal ids As String)
        Dim results As ListView = Search(keywords, length, quality, cost)
        ' ImageKey holds each tile's video id, and the ids are joined in list order, so the order
        ' is checked too.
        Assert.Equal(ids, String.Join(" ", results.Items.Cast(Of ListViewItem)().Select(Function(i) i.ImageKey)))
    End Sub

    <Fact>
    Public Sub SearchTilesShowTheVideosLinesAndANewSearchClearsThem()
        Dim results As ListView = Search("ocean", "Short")
        Dim tile() As String = Lines(results.Items.Cast(Of ListViewItem)().Single())
        ' Added lines are left out because they depend on today's date; tile(2) is that line, so
        ' it comes third, after Duration.
        Assert.Equal({"Title:Ocean Waves at Sunset", "Duration: 1min 35sec", "From: Nature Clips", "Views: 1520"}, tile.Where(Function(l) Not l.StartsWith("Added: ")))
        Assert.Matches("^Added: \d+ days? ago$", tile(2))

        ' A video without runtime, channel or view count has no lines for them.
        Assert.Equal({"Title:Ocean Storm Timelapse"}, Lines(Search("storm").Items(0)).Where(Function(l) Not l.StartsWith("Added: ")))

        Assert.Empty(Search("nothing matches this").Items)
    End Sub

    <Fact>
    Public Sub ThumbnailsLoadUnderEachVideosIdWithTheFallbackForAFailedOne()
        Dim results As ListView = Search("")
        Dim images As ImageList = results.LargeImageList
        ' The thread hands each thumbnail to the window's own thread, which adds it only while
        ' it handles its messages.
        Threading.Thread.Sleep(2000)
        ' The window belongs to this thread, which has only slept, so no image can have been added
        ' yet, however fast the downloads finished.
        Assert.Empty(images.Images)
        Dim deadline As Date = Now.AddSeconds(20)
        ' Pumps messages until there is one image per result or 20 seconds pass; on a timeout the
        ' key check below fails.
        Do While images.Images.Count < results.Items.Count AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop

        ' Sorted because the thumbnails can arrive in any order.
        Assert.Equal({"1001", "1002", "1003", "1004", "1007", "1008"}, images.Images.Keys.Cast(Of String)().OrderBy(Function(k) k))
        Dim thumbnail As Color = CType(images.Images("1001"), Bitmap).GetPixel(10, 10)
        Assert.Equal(thumbnail, CType(images.Images("1007"), Bitmap).GetPixel(10, 10))
        Assert.NotEqual(thumbnail, CType(images.Images("1008"), Bitmap).GetPixel(10, 10))
    End Sub

    <Fact>
    Public Sub PlaySendsTheWholeEmbedTagAndAddsTheVideoToTheRecentList()
        Search("pasta").Items(0).Selected = True
        Find(Of Button)("Button3").PerformClick()

        Assert.Equal("playVideo('\u003cembed src=\u0022http://player.videoservice.example/flash/1004.swf\u0022 width=\u0022320\u0022 height=\u0022180\u0022 flashvars=\u0022vid=1004\u0026start=0\u0022 /\u003e')", browser.Scripts.Last())
        Assert.Equal("Title:Cooking Fresh Pasta", Find(Of ListView)("ListView3").Items.Cast(Of ListViewItem)().Single().Text)
    End Sub

    <Fact>
    Public Sub DoubleClickPlaysAResultAndAgainARecentVideo()
        Dim results As ListView = Search("mountain")
        Dim recent As ListView = Find(Of ListView)("ListView3")
        Dim play As String = "playVideo('\u003cembed src=\u0027http://player.videoservice.example/flash/1002.swf\u0027 width=\u0027400\u0027 height=\u0027300\u0027 flashvars=\u0027vid=1002\u0026lang=en\u0027 type=\u0027application/x-shockwave-flash\u0027 /\u003e')"
        results.Items(0).Selected = True
        DoubleClick(results)
        Assert.Equal({play}, browser.Scripts)
        Assert.Equal(1, recent.Items.Count)

        recent.Items(0).Selected = True
        DoubleClick(recent)
        Assert.Equal({play, play}, browser.Scripts)
        Assert.Equal(1, recent.Items.Count)
    End Sub

    <Fact>
    Public Sub CloseTellsThePageToStopPlaying()
        window.Close()
        Assert.Equal("playVideo('')", browser.Scripts.Last())
    End Sub

    <Theory>
    <InlineData("mountain", 400, 300, "http://player.videoservice.example/flash/1002.swf", "vid=1002&lang=en")>
    <InlineData("reefs", 480, 360, "http://player.videoservice.example/flash/1003.swf", "vid=1003&hd=0")>
    <InlineData("storm", 640, 360, "http://player.videoservice.example/flash/1007.swf", "vid=1007&loop=1")>
    <InlineData("city", 320, 240, "http://player.videoservice.example/flash/1008.swf", "")>
    Public Sub InsertPutsTheFlashObjectOnTheShownSlideAndClosesTheWindow(ByVal keywords As String, ByVal width As Single, ByVal height As Single, ByVal movie As String, ByVal flashVars As String)
        Search(keywords).Items(0).Selected = True
        Find(Of Button)("Button2").PerformClick()

        ' Only the second slide, the one shown, gets the shape.
        Assert.Equal({0, 1, 0}, pres.Slides.Cast(Of PowerPoint.Slide)().Select(Function(s) s.Shapes.Count))
        Dim shp As PowerPoint.Shape = pres.Slides(2).Shapes.Cast(Of PowerPoint.Shape)().Single()
        Assert.Equal("ShockwaveFlash.ShockwaveFlash", shp.OLEFormat.ProgID)
        Assert.Equal({width, height}, {shp.Width, shp.Height})
        ' Read late-bound, because OLEFormat.Object is typed Object.
        Dim flash As Object = shp.OLEFormat.Object
        Assert.Equal(movie, flash.Movie)
        Assert.Equal(flashVars, flash.FlashVars)
        Assert.Equal({"transparent", True, True}, New Object() {flash.wMode, flash.EmbedMovie, flash.Playing})
        ' Insert closes the window, and a form shown without ShowDialog is disposed when it
        ' closes.
        Assert.True(window.IsDisposed)
    End Sub

End Class
