' Business-layer facade for lists that passes every call straight through to one shared
' data-access object. Overloads of save and read-all take a namespace name. The test case delete
' strategy calls DoesTestCaseParticipateInList through IBLL.Lists to refuse deleting a test case
' that still belongs to a list.
Imports Telroro.Framework.Platform
Imports Telroro.Tests.BE
Imports Telroro.Tests.IBLL
Imports Telroro.Tests.CALFactory
Imports Telroro.Tests.ICAL

Public Class Lists
    Implements IBLL.Lists

    ''' <summary>
    ''' Created once by the factory and shared by every Lists instance.
    ''' </summary>
    Private Shared cal As ICAL.Lists = CALFactory.Lists.Create()

    Public Function Read(ByVal session As ESSession, ByVal listGID As System.Guid) As BE.Lists Implements IBLL.Lists.Read

        Return cal.Read(session, listGID)

    End Function

    Public Sub Save(ByVal session As ESSession, ByVal listDataSet As BE.Lists) Implements IBLL.Lists.Save

        cal.Save(session, listDataSet)

    End Sub

    ''' <summary>
    ''' Same save as above, but the namespace name is passed through to the data-access layer as
    ''' given.
    ''' </summary>
    Public Sub Save(ByVal session As ESSession, ByVal listDataSet As BE.Lists, ByVal namespaceName As String) Implements IBLL.Lists.Save

        cal.Save(session, listDataSet, namespaceName)

    End Sub

    Public Function ReadAll(ByVal session As ESSession) As BE.Lists Implements IBLL.Lists.ReadAll

        Return cal.ReadAll(session)

    End Function

    Public Function ReadAll(ByVal session As ESSession, ByVal nameSpaceName As String) As BE.Lists Implements IBLL.Lists.ReadAll

        Return cal.ReadAll(session, nameSpaceName)

    End Function

    Public Sub Delete(ByVal session As ESSession, ByVal listGID As System.Guid) Implements IBLL.Lists.Delete

        cal.Delete(session, listGID)

    End Sub

    ''' <summary>
    ''' A True answer here is what makes the test case delete strategy throw and skip the delete.
    ''' </summary>
    Public Function DoesTestCaseParticipateInList(ByVal session As ESSession, ByVal testCaseGID As System.Guid) As Boolean Implements IBLL.Lists.DoesTestCaseParticipateInList

        Return cal.DoesTestCaseParticipateInList(session, testCaseGID)

    End Function

End Class
