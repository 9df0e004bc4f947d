' Business-layer entry point for actions. Each read, read-all and save call is passed unchanged to
' one shared data-access object, with no checks or changes of its own.
Imports Telroro.Tests.BE
Imports Telroro.Tests.IBLL
Imports Telroro.Tests.CALFactory
Imports Telroro.Tests.ICAL
Imports Telroro.Framework.Platform

Public Class Actions
    Implements IBLL.Actions

    ''' <summary>
    ''' Created by the factory once, when the class is first used, and then shared by every Actions
    ''' instance.
    ''' </summary>
    Private Shared cal As ICAL.Actions = CALFactory.Actions.Create()

    Public Function Read(ByVal session As ESSession, ByVal actionGID As System.Guid) As BE.Actions Implements IBLL.Actions.Read

        Return cal.Read(session, actionGID)

    End Function

    Public Sub Save(ByVal session As ESSession, ByVal actionDataSet As BE.Actions) Implements IBLL.Actions.Save

        cal.Save(session, actionDataSet)

    End Sub

    Public Function ReadAll(ByVal session As ESSession) As BE.Actions Implements IBLL.Actions.ReadAll

        Return cal.ReadAll(session)

    End Function

End Class
