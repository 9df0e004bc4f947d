Imports System.Data
Imports System.IO
Imports Telroro.Framework.Platform

Namespace Global.Telroro.Tests.CAL

    ''' <summary>
    ''' Keeps a data set in an XML file of the current directory named after its type, read anew on
    ''' each call and written back whole on each change.
    ''' </summary>
    Public Class XmlStore(Of T As {DataSet, New})
        Implements IBLL.NamespacedStore(Of T)

        Private ReadOnly fileName As String = GetType(T).Name & ".xml"

        Protected Function Load() As T
            Dim all As New T
            If File.Exists(fileName) Then all.ReadXml(fileName, XmlReadMode.IgnoreSchema)
            Return all
        End Function

        ' The rows of the first table that match, with their rows in the tables related to it.
        Protected Function Pick(ByVal matches As Func(Of DataRow, Boolean)) As T
            Dim all = Load(), picked As New T
            For Each row In all.Tables(0).Select().Where(matches)
                picked.Tables(0).ImportRow(row)
                For Each relation As DataRelation In all.Tables(0).ChildRelations
                    For Each part In row.GetChildRows(relation)
                        picked.Tables(relation.ChildTable.TableName).ImportRow(part)
                    Next
                Next
            Next
            Return picked
        End Function

        Private Sub Merge(ByVal dataSet As DataSet)
            Dim all = Load()
            all.Merge(dataSet)
            all.WriteXml(fileName)
        End Sub

        Public Function Read(ByVal session As ESSession, ByVal gid As Guid) As T Implements IBLL.NamespacedStore(Of T).Read
            Return Pick(Function(row) row("GID").Equals(gid))
        End Function

        Public Sub Save(ByVal session As ESSession, ByVal dataSet As T) Implements IBLL.NamespacedStore(Of T).Save
            Merge(dataSet)
        End Sub

        Public Sub Save(ByVal session As ESSession, ByVal dataSet As T, ByVal namespaceName As String) Implements IBLL.NamespacedStore(Of T).Save
            Dim copy = dataSet.Copy()
            For Each row As DataRow In copy.Tables(0).Rows
                row("NamespaceName") = namespaceName
            Next
            Merge(copy)
        End Sub

        Public Function ReadAll(ByVal session As ESSession) As T Implements IBLL.NamespacedStore(Of T).ReadAll
            Return Load()
        End Function

        Public Function ReadAll(ByVal session As ESSession, ByVal namespaceName As String) As T Implements IBLL.NamespacedStore(Of T).ReadAll
            Return Pick(Function(row) row("NamespaceName").Equals(namespaceName))
        End Function

        Public Sub Delete(ByVal session As ESSession, ByVal gid As Guid) Implements IBLL.NamespacedStore(Of T).Delete
            Dim all = Load()
            Dim row = all.Tables(0).Rows.Find(gid)
            If row Is Nothing Then Return
            row.Delete()
            all.WriteXml(fileName)
        End Sub

    End Class

    Public Class Actions
        Inherits XmlStore(Of BE.Actions)
        Implements ICAL.Actions
    End Class

    Public Class Sets
        Inherits XmlStore(Of BE.Sets)
        Implements ICAL.Sets
    End Class

    Public Class Lists
        Inherits XmlStore(Of BE.Lists)
        Implements ICAL.Lists

        Public Function DoesTestCaseParticipateInList(ByVal session As ESSession, ByVal testCaseGID As Guid) As Boolean Implements ICAL.Lists.DoesTestCaseParticipateInList
            Return Load().Tables("ListTestCases").Select().Any(Function(row) row("TestCaseGID").Equals(testCaseGID))
        End Function

    End Class

    Public Class TestCases
        Inherits XmlStore(Of BE.TestCases)
        Implements ICAL.TestCases

        Public Function ReadAllForExport(ByVal session As ESSession) As BE.TestCases Implements ICAL.TestCases.ReadAllForExport
            Return Load()
        End Function

        Public Function ReadByName(ByVal session As ESSession, ByVal name As String) As BE.TestCases Implements ICAL.TestCases.ReadByName
            Return Pick(Function(row) row("Name").Equals(name))
        End Function

        Public Function ReadByDescription(ByVal session As ESSession, ByVal description As String) As BE.TestCases Implements ICAL.TestCases.ReadByDescription
            Return Pick(Function(row) row("Description").Equals(description))
        End Function

    End Class

End Namespace
