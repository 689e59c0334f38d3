' Stand-in for PowerPoint's object model (Microsoft.Office.Interop.PowerPoint), which needs
' PowerPoint itself: only the members that the add-in and the host example call. Slides and
' shapes are counted from 1, as in PowerPoint.
Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>
    ''' Nothing here checks that an index is in range; a slide or shape list is a plain list whose
    ''' positions are counted from 1.
    ''' </summary>
    Public Enum PpSlideLayout
        ppLayoutBlank = 12
    End Enum

    Public Class Application
        Public ReadOnly Property Presentations As New Presentations(Me)
        ''' <summary>
        ''' ActivePresentation and ActiveWindow can be set here so that Presentations.Add can fill
        ''' them; in PowerPoint both are read-only.
        ''' </summary>
        Public Property ActivePresentation As Presentation
        Public Property ActiveWindow As DocumentWindow
    End Class

    Public Class Presentations
        Private ReadOnly app As Application

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        ' Opens a new presentation in a window of its own, which becomes the active one.
        Public Function Add() As Presentation
            app.ActivePresentation = New Presentation
            app.ActiveWindow = New DocumentWindow(app.ActivePresentation)
            Return app.ActivePresentation
        End Function
    End Class

    Public Class Presentation
        Public ReadOnly Property Slides As New Slides
    End Class

    Public Class Slides
        Implements IEnumerable
        Private ReadOnly list As New List(Of Slide)

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Slide
            Get
                Return list(Index - 1)
            End Get
        End Property

        ''' <summary>
        ''' Layout is ignored and each new slide starts with no shapes, unlike PowerPoint, which
        ''' builds the slide from the chosen layout.
        ''' </summary>
        Public Function Add(ByVal Index As Integer, ByVal Layout As PpSlideLayout) As Slide
            list.Insert(Index - 1, New Slide(Me))
            Return list(Index - 1)
        End Function

        Friend Function IndexOf(ByVal sld As Slide) As Integer
            Return list.IndexOf(sld) + 1
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Slide
        Private ReadOnly owner As Slides
        Public ReadOnly Property Shapes As New Shapes

        Friend Sub New(ByVal owner As Slides)
            Me.owner = owner
        End Sub

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return owner.IndexOf(Me)
            End Get
        End Property
    End Class

    Public Class Shapes
        Implements IEnumerable
        Private ReadOnly list As New List(Of Shape)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ' Makes the OLE object of that class, as PowerPoint does through COM, and keeps it in a new
        ' shape on this slide.
        Public Function AddOLEObject(ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single, ByVal ClassName As String) As Shape
            Dim shp As New Shape With {.Left = Left, .Top = Top, .Width = Width, .Height = Height}
            shp.OLEFormat = New OLEFormat With {.ProgID = ClassName, .Object = CreateObject(ClassName)}
            list.Add(shp)
            Return shp
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Shape
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property OLEFormat As OLEFormat
    End Class

    Public Class OLEFormat
        Public Property ProgID As String
        Public Property [Object] As Object
    End Class

    Public Class DocumentWindow
        Public ReadOnly Property View As View

        Friend Sub New(ByVal pres As Presentation)
            View = New View(pres)
        End Sub
    End Class

    ' The window's slide view: it shows the first slide until GotoSlide shows another.
    Public Class View
        Private ReadOnly pres As Presentation
        Private index As Integer = 1

        Friend Sub New(ByVal pres As Presentation)
            Me.pres = pres
        End Sub

        Public ReadOnly Property Slide As Slide
            Get
                Return pres.Slides(index)
            End Get
        End Property

        Public Sub GotoSlide(ByVal Index As Integer)
            Me.index = Index
        End Sub
    End Class

End Namespace
