Namespace Global.Telroro.Tests.BLLFactory

    Public Class Lists
        Inherits CALFactory.Factory(Of IBLL.Lists, BLL.Lists)
    End Class

End Namespace
