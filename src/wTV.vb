' Searches an online video service by a text query and the filters picked in three combo boxes,
' shows each playable result as a tile in ListView1, and loads the thumbnails on a background
' thread. Button1_Click parses the XML reply into a DataSet, adds one ListViewItem per row and
' queues "thumbnailUrl;id" strings in the synchronized commands queue, which DoWork drains into
' ImageList1. Each tile's ImageKey is the row id and its Tag is the embed tag and thumbnail URL
' joined by ";". Playing a tile passes its escaped embed tag to playVideo in the hosted browser
' page and copies the tile into ListView3. Button2_Click reads the embed attributes and puts a
' Flash OLE object on the current PowerPoint slide, then closes the form.
Imports System.Net
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core


Public Class wTV

    ''' <summary>
    ''' Win32 scroll-bar calls used only by setPosition, which sets cbSize and fMask before the
    ''' read, as the API requires.
    ''' </summary>
    Declare Function GetScrollInfo Lib "user32" (ByVal hWnd As IntPtr, ByVal n As Integer, ByRef lpScrollInfo As SCROLLINFO) As Integer

    Declare Function SetScrollInfo Lib "user32" (ByVal hWnd As IntPtr, ByVal n As Integer, ByRef lpcScrollInfo As SCROLLINFO, ByVal bool As Boolean) As Integer


    ''' <summary>
    ''' Sequential layout mirrors the native structure field for field, so Marshal.SizeOf gives the
    ''' byte count for cbSize: seven Integers, 28 bytes.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Ansi)> _
    Structure SCROLLINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public nMin As Integer
        Public nMax As Integer
        Public nPage As Integer
        Public nPos As Integer
        Public nTrackPos As Integer
    End Structure

    ''' <summary>
    ''' SB_HORZ picks the horizontal bar; SIF_ALL is 1 Or 2 Or 4 = 7, so one call moves range, page
    ''' and position together.
    ''' </summary>
    Const SB_HORZ = &H0
    Const SB_VERT = &H1
    Const SIF_RANGE = &H1
    Const SIF_PAGE = &H2
    Const SIF_POS = &H4
    Const SIF_ALL = (SIF_RANGE Or SIF_PAGE Or SIF_POS)

    ''' <summary>
    ''' Holds the parsed reply of the latest search and is replaced on each one.
    ''' </summary>
    Dim dsResponse As DataSet
    Dim buffer() As Byte = New Byte(32000) {}
    Dim result As String
    Dim idx As Integer

    ' Shared by the thread of each search and by Button1_Click, which fills it.
    Dim commands As Queue = Queue.Synchronized(New Queue)
    Sub New()
        MyBase.New()

        ' Runs before InitializeComponent so the controls it creates take visual styles.
        Application.EnableVisualStyles()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub
    ''' <summary>
    ''' Takes each "url;id" command and downloads the image, then posts it to ImageList1 under the
    ''' id through BeginInvoke. The loop ends when the queue is empty after an item. If the queue is
    ''' already empty, Dequeue throws, and the outer Catch ends the thread without a message. The
    ''' same happens when the fallback download fails.
    ''' </summary>
    Sub DoWork()
        Dim img As Bitmap
        Dim working As String

        Try
    
            Do
                ' Part 0 of the command is the thumbnail URL and part 1 is the row id.
                working = commands.Dequeue

                ' Each image is copied out of its response, which is then closed to free the
                ' connection.
                Try
                    Using response As WebResponse = WebRequest.Create(working.Split(";")(0)).GetResponse
                        img = New Bitmap(Image.FromStream(response.GetResponseStream))
                    End Using

                Catch excp As Exception
                    ' Any failure in the request or the decoding puts a fixed placeholder image in
                    ' its place, so the id still gets an image.
                    Using response As WebResponse = WebRequest.Create("http://www.videoaddin.example/NI0004_4.GIF").GetResponse
                        img = New Bitmap(Image.FromStream(response.GetResponseStream))
                    End Using

                End Try

                ' The id is the image key that each ListViewItem.ImageKey points to, so tiles show
                ' their thumbnail once it arrives. The window's own thread adds it.
                Me.BeginInvoke(New Action(Of String, Image)(AddressOf Me.ImageList1.Images.Add), working.Split(";")(1), img)

            Loop Until commands.Count = 0
        Catch excp As Exception

        End Try



    End Sub
    ''' <summary>
    ''' Builds a filter string, queries the service for up to 50 videos, and refills ListView1. It
    ''' then starts a thread to fetch the thumbnails.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Request As HttpWebRequest
        Dim Response As HttpWebResponse = Nothing

        Dim lvItem As System.Windows.Forms.ListViewItem
        Dim dt As DataTable
        Dim dr As DataRow
        Dim filters As String
        ' Starts with a space so the first filter stays apart from the query text. Picking Short,
        ' Good and Free gives "  runtime:<2  format:flash  quality:good  type:free ".
        filters = " "

        ' SelectedIndex -1 means nothing is chosen and no filter is added. The Select matches the
        ' shown text, so any other text adds nothing.
        If Me.ComboBox1.SelectedIndex <> -1 Then
            Select Case Me.ComboBox1.Text
                Case "Short"
                    filters &= " runtime:<2 "
                Case "Medium"
                    filters &= " runtime:>2 AND runtime:<10 "
                Case "Long"
                    filters &= " runtime:>10 "
            End Select
        End If
        ' Added whatever is chosen, so the search asks only for Flash results.
        filters &= " format:flash "


        If Me.ComboBox4.SelectedIndex <> -1 Then
            Select Case Me.ComboBox4.Text
                Case "Poor"
                    filters &= " quality:poor "
                Case "Fair"
                    filters &= " quality:fair "
                Case "Good"
                    filters &= " quality:good "
                Case "Excellent"
                    filters &= " quality:excellent "

            End Select
        End If


        If Me.ComboBox3.SelectedIndex <> -1 Then
            Select Case Me.ComboBox3.Text
                Case "Free"
                    filters &= " type:free "
                Case "Subscription"
                    filters &= " type:sub "
                Case "Rent"
                    filters &= " type:rent "
                Case "Buy"
                    filters &= " type:buy "
            End Select
        End If

        ' Any failure stops filling the list without a message and keeps the tiles added so far.
        Try

            Me.ListView1.Items.Clear()
            ' Only the text box value is escaped; the filter string is appended as it is.
            Request = CType(WebRequest.Create("http://xml.truveo.com/apiv3?appid=YOUR_APP_ID&method=truveo.videos.getVideos&results=50&query=" & Uri.EscapeDataString(TextBox1.Text) & filters), HttpWebRequest)
            Response = CType(Request.GetResponse(), HttpWebResponse)
            dsResponse = New DataSet()


            ' ReadXml infers tables from the element names. "Video" holds one row per video
            ' element, and columns absent from the reply are missing from dt.
            dsResponse.ReadXml(Response.GetResponseStream)
            dt = dsResponse.Tables("Video")
            For Each dr In dt.Rows
                ' Rows without an embed tag get neither a queued thumbnail nor a tile.
                If dr("videoPlayerEmbedTag") IsNot DBNull.Value Then
                    ' Queued here, but the thumbnail thread starts only in Finally, so no image
                    ' arrives before the loop ends.
                    commands.Enqueue(dr("thumbnailUrl").ToString & ";" & dr("id"))


                    lvItem = New System.Windows.Forms.ListViewItem
                    ' Matches the key DoWork gives the image, which links the tile to its
                    ' thumbnail.
                    lvItem.ImageKey = dr("id")

                    lvItem.Text = "Title:" & dr("title")

                    If dr("runtime") IsNot DBNull.Value Then
                        ' runtime is in seconds: "125" shows as "Duration: 2min 5sec".
                        lvItem.SubItems.Add("Duration: " & getRuntimeString(dr("runtime")), Color.Gray, Color.White, Me.Font)
                    End If

                    lvItem.SubItems.Add("Added: " & getShortDateString(dr("dateFound")), Color.Gray, Color.White, Me.Font)


                    If dr("channel") IsNot DBNull.Value Then
                        lvItem.SubItems.Add("From: " & dr("channel"), Color.Gray, Color.White, Me.Font)
                    End If

                    If dr("viewCount") IsNot DBNull.Value Then
                        lvItem.SubItems.Add("Views: " & dr("viewCount"), Color.Gray, Color.White, Me.Font)
                    End If

                    If dr("videoPlayerEmbedTag") IsNot DBNull.Value Then

                        ' Consumers take everything before the last ";" as the embed tag, so the
                        ' embed tag itself may hold semicolons.
                        lvItem.Tag = dr("videoPlayerEmbedTag") & ";" & dr("thumbnailUrl")
                    End If

                    Me.ListView1.Items.Add(lvItem)

                    ' Lets the list repaint as each tile is added during this synchronous loop.
                    Application.DoEvents()
                End If

            Next

        Catch ex As Exception

        Finally
            ' Finally runs after a failure too, so a thread starts for whatever was queued, or
            ' ends at once on an empty queue.
            Dim thread As System.Threading.Thread
            thread = New System.Threading.Thread(AddressOf DoWork)
            'start thread
            thread.Start()
            ' Closed only after ReadXml has read the whole stream.
            If (Not Response Is Nothing) Then
                Response.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the player through playVideo(''), ignoring any script error, then blocks the UI
    ''' thread 500 ms before the form closes.
    ''' </summary>
    Private Sub wTV_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            AxWebBrowser1.Document.ParentWindow.execScript("playVideo('')", "JScript")

        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(500)

    End Sub

    Private Sub wTV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loads the page whose playVideo function the play handlers and FormClosing call.
        Me.AxWebBrowser1.Navigate2("http://www.videoaddin.example/Truveo.htm")


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        If Me.ListView1.SelectedItems.Count > 0 Then

            ' For a Tag of "<embed a;b>;thumb" this gives "<embed a;b>".
            Dim embedTag As String = Me.ListView1.SelectedItems(0).Tag.ToString.Substring(0, Me.ListView1.SelectedItems(0).Tag.ToString.LastIndexOf(";"))

            Try

                ' ToScriptString keeps the tag inside the single-quoted script literal.
                AxWebBrowser1.Document.ParentWindow.execScript("playVideo('" & ToScriptString(embedTag) & "')", "JScript")

            Catch ex As Exception

            End Try

            ' A ListViewItem can belong to only one ListView, so a copy goes into ListView3.
            ListView3.Items.Add(Me.ListView1.SelectedItems(0).Clone)
            ' Scrolls to the end, where new tiles are added.
            setPosition(ListView3)
        Else
            MsgBox("You must select a video to play it")
        End If

    End Sub

    ''' <summary>
    ''' Sets ListView1 to Tile view and inserts the selected video into the current slide. It closes
    ''' the form on every path.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.ListView1.View = View.Tile

        If Me.ListView1.SelectedItems.Count > 0 Then

            Dim vid As String = Me.ListView1.SelectedItems(0).Tag.ToString

            ' Single quotes become double quotes and " =" becomes "=" so the attribute searches
            ' below see one form.
            ' The embed tag is all before the last ";", as in Button3_Click.
            Dim embedTag As String = vid.Substring(0, vid.LastIndexOf(";")).Replace("'", """").Replace(" =", "=")
            Dim hght, wdth As Integer
            Dim vidSrc, flashVars As String

            ' The quote normalising above makes a quoted attribute read name="value"; an unquoted
            ' one runs up to the next space or ">", and a missing one reads as empty. For
            ' width="480" this gives 480, which converts implicitly to Integer.
            Dim attribute As String = "=(""(?<value>[^""]*)""|(?<value>[^\s>]*))"
            wdth = Regex.Match(embedTag, "width" & attribute, RegexOptions.IgnoreCase).Groups("value").Value
            hght = Regex.Match(embedTag, "height" & attribute, RegexOptions.IgnoreCase).Groups("value").Value
            vidSrc = Regex.Match(embedTag, "src" & attribute, RegexOptions.IgnoreCase).Groups("value").Value

            flashVars = Regex.Match(embedTag, "flashvars" & attribute, RegexOptions.IgnoreCase).Groups("value").Value


            'powerpoint helpers 
            Try
                ' The add-in's host PowerPoint application; the active presentation must exist or
                ' the Catch reports it.
                Dim app As PowerPoint.Application = Globals.ThisAddIn.Application
                Dim oPres As PowerPoint.Presentation = app.ActivePresentation

                Dim sld As PowerPoint.Slide

                ' Throws when no presentation or slide view is active. Nothing is inserted, and the
                ' Catch tells the user.
                sld = oPres.Slides(app.ActiveWindow.View.Slide.SlideIndex)

                Dim shp As PowerPoint.Shape
                'Add the actual flash object into slide

                shp = sld.Shapes.AddOLEObject(100, 100, wdth, hght, "ShockwaveFlash.ShockwaveFlash")
                ' Late-bound property sets on the Flash control set transparent window mode, the
                ' movie source, embedding, the flash variables and autoplay.
                shp.OLEFormat.Object.wMode = "transparent"
                shp.OLEFormat.Object.Movie = vidSrc
                shp.OLEFormat.Object.EmbedMovie = True
                shp.OLEFormat.Object.FlashVars = flashVars
                shp.OLEFormat.Object.Playing = True
            Catch ex As Exception
                MsgBox("The video could not be inserted: " & ex.Message)
            End Try


        Else
            MsgBox("You must select a video to insert it")
        End If
        ' Runs after success, after an error message and when nothing is selected.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Plays a history tile without copying it again.
    ''' </summary>
    Private Sub ListView3_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView3.MouseDoubleClick
        If Me.ListView3.SelectedItems.Count > 0 Then

            Dim embedTag As String = Me.ListView3.SelectedItems(0).Tag.ToString.Substring(0, Me.ListView3.SelectedItems(0).Tag.ToString.LastIndexOf(";"))

            Try

                AxWebBrowser1.Document.ParentWindow.execScript("playVideo('" & ToScriptString(embedTag) & "')", "JScript")

            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Does the same as Button3_Click: plays the tile and appends a copy to ListView3.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If Me.ListView1.SelectedItems.Count > 0 Then

            Dim embedTag As String = Me.ListView1.SelectedItems(0).Tag.ToString.Substring(0, Me.ListView1.SelectedItems(0).Tag.ToString.LastIndexOf(";"))

            Try

                AxWebBrowser1.Document.ParentWindow.execScript("playVideo('" & ToScriptString(embedTag) & "')", "JScript")

            Catch ex As Exception

            End Try
            ListView3.Items.Add(Me.ListView1.SelectedItems(0).Clone)
            setPosition(ListView3)
        End If
    End Sub

    ''' <summary>
    ''' Splits whole seconds into minutes and the remainder. "600" gives "10min 0sec"; non-numeric
    ''' text makes CInt throw.
    ''' </summary>
    Function getRuntimeString(ByVal str As String) As String

        Dim rtmSec As Integer = CInt(str)

        Dim rtmMin As Integer = CInt(Math.Floor(rtmSec / 60))
        rtmSec = rtmSec - (rtmMin * 60)

        Return "" & rtmMin & "min " & rtmSec & "sec"

    End Function

    ''' <summary>
    ''' Picks the largest unit below its limit: under 60 seconds, 60 minutes, 24 hours, 30 days or
    ''' 12 months, else years. Months are 30 days and years are 360. Math.Round rounds halves to
    ''' even, so 5400 s gives hour = Round(1.5) = 2, "2 hours ago". 3570 s gives min = Round(59.5) =
    ''' 60, which fails the minute test and becomes "1 hour ago".
    ''' </summary>
    Function getShortDateString(ByVal str As String) As String
        ' DateTime.Parse reads the text by the current culture's rules.
        Dim dte As DateTime = DateTime.Parse(str)
        Dim dt As Long = DateDiff(DateInterval.Second, dte, Now)
        Dim plural As String
        If dt < 60 Then
            If dt = 1 Then
                plural = ""
            Else
                plural = "s"
            End If
            Return "" & dt & " second" & plural & " ago"

        Else
            Dim min As Long = Math.Round(dt / 60)
            If min < 60 Then

                If min = 1 Then
                    plural = ""
                Else
                    plural = "s"
                End If

                Return "" & min & " minute" & plural & " ago"

            Else

                Dim hour As Long = Math.Round(dt / 3600)
                If hour < 24 Then

                    If hour = 1 Then
                        plural = ""
                    Else
                        plural = "s"
                    End If

                    Return "" & hour & " hour" & plural & " ago"
                Else

                    Dim day As Long = Math.Round(dt / 86400)
                    If day < 30 Then
                        If day = 1 Then
                            plural = ""
                        Else
                            plural = "s"
                        End If
                        Return "" & day & " day" & plural & " ago"
                    Else

                        Dim mth As Long = Math.Round(dt / 2592000)
                        If mth < 12 Then

                            If mth = 1 Then
                                plural = ""
                            Else
                                plural = "s"
                            End If

                            Return "" & mth & " month" & plural & " ago"
                        Else

                            Dim year As Long = Math.Round(dt / 31104000)
                            If year = 1 Then
                                plural = ""
                            Else
                                plural = "s"
                            End If
                            Return "" & year & " year" & plural & " ago"
                        End If
                    End If
                End If
            End If
        End If


    End Function

    Private Shared Function ToScriptString(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder(value.Length)
        For Each c As Char In value
            Dim code As Integer = AscW(c)
            If code < 32 OrElse c = "\"c OrElse c = "'"c OrElse c = """"c OrElse c = "<"c OrElse c = ">"c OrElse c = "&"c OrElse code = &H2028 OrElse code = &H2029 Then
                sb.Append("\u").Append(code.ToString("x4"))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    Sub setPosition(ByVal lst As ListView)

        Dim scinfo As wTV.SCROLLINFO
        scinfo.cbSize = Runtime.InteropServices.Marshal.SizeOf(scinfo)
        scinfo.fMask = SIF_ALL
        ' Reads the current range and page first, since SIF_ALL makes the set call write all three
        ' fields back.
        GetScrollInfo(lst.Handle, SB_HORZ, scinfo)
        ' nMax is the far end of the range, so the box moves to the right edge.
        scinfo.nPos = scinfo.nMax
        SetScrollInfo(lst.Handle, SB_HORZ, scinfo, True)
        ' SetScrollInfo moves only the scroll box; this brings the newest tile into view.
        lst.EnsureVisible(lst.Items.Count - 1)
    End Sub
End Class
