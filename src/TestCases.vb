' Business-layer facade for test cases. Reads, saves, export reads and lookups by name or
' description go straight to a shared data-access object, while deletion runs through a delete
' strategy. The strategy's PreDelete, Delete and PostDelete are called in that order. So the check
' that a test case is in no list runs before the data-access delete, and a failing check stops the
' delete by throwing.
Imports Telroro.Framework.Platform
Imports Telroro.Tests.BE
Imports Telroro.Tests.IBLL
Imports Telroro.Tests.CALFactory
Imports Telroro.Tests.ICAL

Public Class TestCases
    Implements IBLL.TestCases

    Private Shared cal As ICAL.TestCases = CALFactory.TestCases.Create()
    ''' <summary>
    ''' One strategy instance serves every TestCases object; the strategy keeps only Shared fields,
    ''' so no per-call state is carried between deletes.
    ''' </summary>
    Private Shared deleteStrategy As IBLL.Strategies.Delete = New TestCaseDeleteStrategy

    Public Function Read(ByVal session As ESSession, ByVal testCaseGID As System.Guid) As BE.TestCases Implements IBLL.TestCases.Read

        Return cal.Read(session, testCaseGID)

    End Function

    Public Sub Save(ByVal session As ESSession, ByVal testCaseDataSet As BE.TestCases) Implements IBLL.TestCases.Save

        cal.Save(session, testCaseDataSet)

    End Sub

    Public Sub Save(ByVal session As ESSession, ByVal testCaseDataSet As BE.TestCases, ByVal namespaceName As String) Implements IBLL.TestCases.Save

        cal.Save(session, testCaseDataSet, namespaceName)

    End Sub

    Public Function ReadAll(ByVal session As ESSession) As BE.TestCases Implements IBLL.TestCases.ReadAll

        Return cal.ReadAll(session)

    End Function

    Public Function ReadAll(ByVal session As ESSession, ByVal nameSpaceName As String) As BE.TestCases Implements IBLL.TestCases.ReadAll

        Return cal.ReadAll(session, nameSpaceName)

    End Function

    Public Function ReadAllForExport(ByVal session As ESSession) As BE.TestCases Implements IBLL.TestCases.ReadAllForExport

        Return cal.ReadAllForExport(session)

    End Function

    ''' <summary>
    ''' If PreDelete throws ApplicationException because the test case is in a list, Delete and
    ''' PostDelete never run and nothing is removed.
    ''' </summary>
    Public Sub Delete(ByVal session As ESSession, ByVal testCaseGID As System.Guid) Implements IBLL.TestCases.Delete

        With deleteStrategy
            .PreDelete(session, testCaseGID)
            .Delete(session, testCaseGID)
            .PostDelete(session, testCaseGID)
        End With

    End Sub

    Public Function ReadByName(ByVal session As ESSession, ByVal name As System.String) As BE.TestCases Implements IBLL.TestCases.ReadByName

        Return cal.ReadByName(session, name)

    End Function

    Public Function ReadByDescription(ByVal session As ESSession, ByVal description As System.String) As BE.TestCases Implements IBLL.TestCases.ReadByDescription

        Return cal.ReadByDescription(session, description)

    End Function

End Class

Friend Class TestCaseDeleteStrategy
    Implements IBLL.Strategies.Delete

    Private Shared cal As ICAL.TestCases = CALFactory.TestCases.Create()
    ''' <summary>
    ''' Used only to ask whether the test case is still referenced by any list.
    ''' </summary>
    Private Shared listsBO As IBLL.Lists = BLLFactory.Lists.Create()

    Public Sub PreDelete(ByVal session As ESSession, ByVal entityGID As System.Guid) Implements IBLL.Strategies.Delete.PreDelete

        ' Any True result aborts the delete, and the message names the test case's GUID.
        If listsBO.DoesTestCaseParticipateInList(session, entityGID) = True Then

            Throw New ApplicationException(String.Format("Test Case ({0}) participates in lists and cannot be deleted.", entityGID))

        End If

    End Sub

    Public Sub Delete(ByVal session As ESSession, ByVal entityGID As System.Guid) Implements IBLL.Strategies.Delete.Delete

        cal.Delete(session, entityGID)

    End Sub

    ''' <summary>
    ''' Does nothing, so a delete has no further step after the data-access delete returns.
    ''' </summary>
    Public Sub PostDelete(ByVal session As ESSession, ByVal entityGID As System.Guid) Implements IBLL.Strategies.Delete.PostDelete


    End Sub

End Class
