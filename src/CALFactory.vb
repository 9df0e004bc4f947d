Namespace Global.Telroro.Tests.CALFactory

    ''' <summary>
    ''' Makes a new TObject each time and hands it on as the interface TInterface.
    ''' </summary>
    Public Class Factory(Of TInterface, TObject As {TInterface, New})

        Public Shared Function Create() As TInterface
            Return New TObject
        End Function

    End Class

    Public Class Actions
        Inherits Factory(Of ICAL.Actions, CAL.Actions)
    End Class

    Public Class Sets
        Inherits Factory(Of ICAL.Sets, CAL.Sets)
    End Class

    Public Class Lists
        Inherits Factory(Of ICAL.Lists, CAL.Lists)
    End Class

    Public Class TestCases
        Inherits Factory(Of ICAL.TestCases, CAL.TestCases)
    End Class

End Namespace
