Imports Telroro.Framework.Platform

Namespace Global.Telroro.Tests.IBLL

    Public Interface Reader(Of T)
        Function Read(ByVal session As ESSession, ByVal gid As Guid) As T
    End Interface

    Public Interface Store(Of T)
        Inherits Reader(Of T)
        Sub Save(ByVal session As ESSession, ByVal dataSet As T)
        Function ReadAll(ByVal session As ESSession) As T
    End Interface

    Public Interface NamespacedStore(Of T)
        Inherits Store(Of T)
        Overloads Sub Save(ByVal session As ESSession, ByVal dataSet As T, ByVal namespaceName As String)
        Overloads Function ReadAll(ByVal session As ESSession, ByVal namespaceName As String) As T
        Sub Delete(ByVal session As ESSession, ByVal gid As Guid)
    End Interface

    Public Interface Actions
        Inherits Store(Of BE.Actions)
    End Interface

    Public Interface Sets
        Inherits Reader(Of BE.Sets)
    End Interface

    Public Interface Lists
        Inherits NamespacedStore(Of BE.Lists)
        Function DoesTestCaseParticipateInList(ByVal session As ESSession, ByVal testCaseGID As Guid) As Boolean
    End Interface

    Public Interface TestCases
        Inherits NamespacedStore(Of BE.TestCases)
        Function ReadAllForExport(ByVal session As ESSession) As BE.TestCases
        Function ReadByName(ByVal session As ESSession, ByVal name As String) As BE.TestCases
        Function ReadByDescription(ByVal session As ESSession, ByVal description As String) As BE.TestCases
    End Interface

    Namespace Strategies

        Public Interface Delete
            Sub PreDelete(ByVal session As ESSession, ByVal entityGID As Guid)
            Sub Delete(ByVal session As ESSession, ByVal entityGID As Guid)
            Sub PostDelete(ByVal session As ESSession, ByVal entityGID As Guid)
        End Interface

    End Namespace

End Namespace
