' Read-only business-layer access to sets. Its single Read call fetches one set by GUID through a
' shared data-access object that the factory creates once.
Imports System
Imports Telroro.Framework.Platform
Imports Telroro.Tests.BE
Imports Telroro.Tests.IBLL
Imports Telroro.Tests.CALFactory
Imports Telroro.Tests.ICAL

Public Class Sets
    Implements IBLL.Sets

    Private Shared cal As ICAL.Sets = CALFactory.Sets.Create()

    Public Function Read(ByVal session As ESSession, ByVal setGID As System.Guid) As BE.Sets Implements IBLL.Sets.Read

        Return cal.Read(session, setGID)

    End Function

End Class
