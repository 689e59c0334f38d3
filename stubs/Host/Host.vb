' The host example: it plays PowerPoint's part, which can't be had here, and no more. It opens a
' presentation of three slides with the second shown, loads the add-in through ThisAddIn as
' PowerPoint's add-in loader would, pumps messages while the add-in's window is open, then prints
' what is on each slide.
Module Host

    Sub Main()
        Dim app As New PowerPoint.Application
        Dim pres As PowerPoint.Presentation = app.Presentations.Add()
        For index As Integer = 1 To 3
            pres.Slides.Add(index, PowerPoint.PpSlideLayout.ppLayoutBlank)
        Next
        app.ActiveWindow.View.GotoSlide(2)

        Dim addIn As New TruveoVideoPPT2k7.ThisAddIn(app)
        addIn.Startup()
        Do While System.Windows.Forms.Application.OpenForms.Count > 0
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop

        For Each sld As PowerPoint.Slide In pres.Slides
            Console.WriteLine("Slide " & sld.SlideIndex & ": " & sld.Shapes.Count & " shape(s)")
            For Each shp As PowerPoint.Shape In sld.Shapes
                Console.WriteLine("  " & shp.OLEFormat.ProgID & " at (" & shp.Left & ", " & shp.Top & "), size " & shp.Width & " x " & shp.Height)
                Console.WriteLine("    Movie: " & shp.OLEFormat.Object.Movie)
                Console.WriteLine("    FlashVars: " & shp.OLEFormat.Object.FlashVars)
            Next
        Next
    End Sub

End Module
