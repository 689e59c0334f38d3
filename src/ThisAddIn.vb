''' <summary>
''' The add-in's entry: PowerPoint's add-in loader makes it with the Application it is loaded into
''' and then calls Startup.
''' </summary>
Public Class ThisAddIn
    Public ReadOnly Application As Microsoft.Office.Interop.PowerPoint.Application

    Public Sub New(ByVal application As Microsoft.Office.Interop.PowerPoint.Application)
        Me.Application = application
        Globals.ThisAddIn = Me
    End Sub

    Public Sub Startup()
        Dim window As New wTV
        window.Show()
    End Sub
End Class

''' <summary>
''' Hands the loaded add-in to the rest of the add-in.
''' </summary>
Public NotInheritable Class Globals
    Public Shared ThisAddIn As ThisAddIn
End Class
