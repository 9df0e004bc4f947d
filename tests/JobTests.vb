Imports System.Data
Imports Telroro.Framework.Platform
Imports Telroro.Tests
Imports Xunit

' Fresh GIDs and namespaces, so the data files left by an earlier run change nothing.
Public Class JobTests

    Private ReadOnly session As New ESSession

    Private Shared Function NewTestCase(ByVal name As String) As BE.TestCases
        NewTestCase = New BE.TestCases
        NewTestCase.Tables(0).Rows.Add(Guid.NewGuid(), name, name & " description")
    End Function

    Private Shared Function NewList(ByVal ParamArray testCaseGIDs As Guid()) As BE.Lists
        NewList = New BE.Lists
        Dim listGID = Guid.NewGuid()
        NewList.Tables(0).Rows.Add(listGID, "list")
        For Each testCaseGID In testCaseGIDs
            NewList.Tables("ListTestCases").Rows.Add(listGID, testCaseGID)
        Next
    End Function

    Private Shared Function GIDs(ByVal dataSet As DataSet) As Guid()
        Return dataSet.Tables(0).Select().Select(Function(row) CType(row("GID"), Guid)).ToArray()
    End Function

    <Fact>
    Public Sub ActionsAreSavedReadAndListed()
        Dim actions As New BLL.Actions, dataSet As New BE.Actions, gid = Guid.NewGuid()
        dataSet.Tables(0).Rows.Add(gid, "click")
        actions.Save(session, dataSet)
        Assert.Equal(Of Object)("click", actions.Read(session, gid).Tables(0).Rows(0)("Name"))
        Assert.Contains(gid, GIDs(actions.ReadAll(session)))
        Assert.Empty(actions.Read(session, Guid.NewGuid()).Tables(0).Rows)
    End Sub

    <Fact>
    Public Sub ListsAreSavedOnceWithTheirTestCasesListedAndDeleted()
        Dim lists As New BLL.Lists, namespaceName = Guid.NewGuid().ToString()
        Dim dataSet = NewList(Guid.NewGuid(), Guid.NewGuid()), gid = GIDs(dataSet)(0)
        lists.Save(session, dataSet, namespaceName)
        lists.Save(session, dataSet, namespaceName)
        Assert.Equal(2, lists.Read(session, gid).Tables("ListTestCases").Rows.Count)
        Assert.Equal(2, lists.ReadAll(session, namespaceName).Tables("ListTestCases").Rows.Count)
        Assert.Contains(gid, GIDs(lists.ReadAll(session)))
        lists.Delete(session, gid)
        Assert.Empty(lists.ReadAll(session, namespaceName).Tables(0).Rows)
    End Sub

    <Fact>
    Public Sub ATestCaseParticipatesOnceAListHoldsIt()
        Dim lists As New BLL.Lists, testCaseGID = Guid.NewGuid()
        Assert.False(lists.DoesTestCaseParticipateInList(session, testCaseGID))
        lists.Save(session, NewList(testCaseGID))
        Assert.True(lists.DoesTestCaseParticipateInList(session, testCaseGID))
    End Sub

    <Fact>
    Public Sub ASetIsRead()
        Dim dataSet As New BE.Sets, gid = Guid.NewGuid()
        dataSet.Tables(0).Rows.Add(gid, "smoke")
        dataSet.WriteXml("Sets.xml")
        Assert.Equal(Of Object)("smoke", New BLL.Sets().Read(session, gid).Tables(0).Rows(0)("Name"))
    End Sub

    <Fact>
    Public Sub TestCasesAreSavedReadAndListed()
        Dim testCases As New BLL.TestCases, namespaceName = Guid.NewGuid().ToString()
        Dim dataSet = NewTestCase("login"), gid = GIDs(dataSet)(0)
        testCases.Save(session, dataSet, namespaceName)
        Assert.Equal(Of Object)(namespaceName, testCases.Read(session, gid).Tables(0).Rows(0)("NamespaceName"))
        Assert.Equal({gid}, GIDs(testCases.ReadAll(session, namespaceName)))
        Assert.Contains(gid, GIDs(testCases.ReadAll(session)))
        Assert.Contains(gid, GIDs(testCases.ReadAllForExport(session)))
    End Sub

    <Fact>
    Public Sub TestCasesAreFoundByNameAndByDescription()
        Dim testCases As New BLL.TestCases, name = Guid.NewGuid().ToString(), dataSet = NewTestCase(name)
        testCases.Save(session, dataSet)
        Assert.Equal(GIDs(dataSet), GIDs(testCases.ReadByName(session, name)))
        Assert.Equal(GIDs(dataSet), GIDs(testCases.ReadByDescription(session, name & " description")))
        Assert.Empty(testCases.ReadByName(session, name & " description").Tables(0).Rows)
    End Sub

    <Fact>
    Public Sub DeletingATestCaseIsRefusedWhileAListHoldsIt()
        Dim testCases As New BLL.TestCases, lists As New BLL.Lists, saved = NewTestCase("checkout")
        Dim gid = GIDs(saved)(0), holder = NewList(gid)
        testCases.Save(session, saved)
        lists.Save(session, holder)
        Assert.Throws(Of ApplicationException)(Sub() testCases.Delete(session, gid))
        Assert.Single(testCases.Read(session, gid).Tables(0).Rows)
        lists.Delete(session, GIDs(holder)(0))
        testCases.Delete(session, gid)
        Assert.Empty(testCases.Read(session, gid).Tables(0).Rows)
    End Sub

End Class
