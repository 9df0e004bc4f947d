' The data-access layer takes the same calls that the business layer forwards to it.
Namespace Global.Telroro.Tests.ICAL

    Public Interface Actions
        Inherits IBLL.Actions
    End Interface

    Public Interface Sets
        Inherits IBLL.Sets
    End Interface

    Public Interface Lists
        Inherits IBLL.Lists
    End Interface

    Public Interface TestCases
        Inherits IBLL.TestCases
    End Interface

End Namespace
