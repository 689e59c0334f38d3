' Stand-in for the browser ActiveX control (AxSHDocVw.AxWebBrowser), which is generated from a
' Windows DLL: it renders no page and runs no script. It keeps the address it was sent to and each
' script it was asked to run, in order, and shows them as plain text in its area.
Namespace AxSHDocVw

    Public Class AxWebBrowser
        Inherits System.Windows.Forms.Label
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public ReadOnly Property LocationURL As String
        Public ReadOnly Property Scripts As New List(Of String)
        Public ReadOnly Property Document As New HTMLDocument(Me)

        Public Sub Navigate2(ByVal URL As String)
            _LocationURL = URL
            ShowLog()
        End Sub

        Friend Sub ShowLog()
            Text = "Page: " & LocationURL & vbCrLf & String.Join(vbCrLf, Scripts)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class HTMLDocument
        Public ReadOnly Property ParentWindow As HTMLWindow

        Friend Sub New(ByVal browser As AxWebBrowser)
            ParentWindow = New HTMLWindow(browser)
        End Sub
    End Class

    Public Class HTMLWindow
        Private ReadOnly browser As AxWebBrowser

        Friend Sub New(ByVal browser As AxWebBrowser)
            Me.browser = browser
        End Sub

        Public Sub execScript(ByVal code As String, ByVal language As String)
            browser.Scripts.Add(code)
            browser.ShowLog()
        End Sub
    End Class

End Namespace
