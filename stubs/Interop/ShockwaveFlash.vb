' Stand-in for the Flash player's OLE object (ProgId ShockwaveFlash.ShockwaveFlash), which needs
' the Windows Flash player: it keeps what is set on it and plays nothing.
Namespace ShockwaveFlashObjects

    <System.Runtime.InteropServices.ProgId("ShockwaveFlash.ShockwaveFlash")>
    Public Class ShockwaveFlash
        Public Property wMode As String
        Public Property Movie As String
        Public Property EmbedMovie As Boolean
        Public Property FlashVars As String
        Public Property Playing As Boolean
    End Class

End Namespace
