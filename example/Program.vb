Imports Telroro.Framework.Platform
Imports Telroro.Tests

Module Program

    Sub Main()
        Dim session As New ESSession, testCases As New BLL.TestCases, lists As New BLL.Lists
        Dim namespaceName = Guid.NewGuid().ToString(), listed = Guid.NewGuid(), listGID = Guid.NewGuid()

        Dim cases As New BE.TestCases
        cases.Tables(0).Rows.Add(listed, "login", "signs in")
        cases.Tables(0).Rows.Add(Guid.NewGuid(), "logout", "signs out")
        testCases.Save(session, cases, namespaceName)

        Dim list As New BE.Lists
        list.Tables(0).Rows.Add(listGID, "smoke")
        list.Tables("ListTestCases").Rows.Add(listGID, listed)
        lists.Save(session, list, namespaceName)

        Console.WriteLine("Test cases: " & testCases.ReadAll(session, namespaceName).Tables(0).Rows.Count)
        Try
            testCases.Delete(session, listed)
        Catch refusal As ApplicationException
            Console.WriteLine("Refused: " & refusal.Message)
        End Try
        lists.Delete(session, listGID)
        testCases.Delete(session, listed)
        Console.WriteLine("Test cases left: " & testCases.ReadAll(session, namespaceName).Tables(0).Rows.Count)
    End Sub

End Module
