' Stand-in for the platform framework's session type, which is outside code that can't be had
' here. Every call takes a session and none of its members is called, so it is an empty class.
Namespace Global.Telroro.Framework.Platform

    Public Class ESSession
    End Class

End Namespace
