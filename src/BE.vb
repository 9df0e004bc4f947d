Imports System.Data

Namespace Global.Telroro.Tests.BE

    ''' <summary>
    ''' A data set whose first table is keyed by GID.
    ''' </summary>
    Public MustInherit Class Entities
        Inherits DataSet

        Protected Sub New(ByVal tableName As String, ByVal ParamArray columnNames As String())
            Dim table = Tables.Add(tableName)
            table.PrimaryKey = {table.Columns.Add("GID", GetType(Guid))}
            For Each columnName In columnNames
                table.Columns.Add(columnName)
            Next
        End Sub

    End Class

    Public Class Actions
        Inherits Entities

        Public Sub New()
            MyBase.New("Actions", "Name")
        End Sub

    End Class

    Public Class Sets
        Inherits Entities

        Public Sub New()
            MyBase.New("Sets", "Name")
        End Sub

    End Class

    Public Class TestCases
        Inherits Entities

        Public Sub New()
            MyBase.New("TestCases", "Name", "Description", "NamespaceName")
        End Sub

    End Class

    ''' <summary>
    ''' Test lists, with the test cases that each holds; deleting a list deletes its rows there.
    ''' </summary>
    Public Class Lists
        Inherits Entities

        Public Sub New()
            MyBase.New("Lists", "Name", "NamespaceName")
            Dim testCases = Tables.Add("ListTestCases")
            testCases.PrimaryKey = {testCases.Columns.Add("ListGID", GetType(Guid)), testCases.Columns.Add("TestCaseGID", GetType(Guid))}
            Relations.Add(Tables("Lists").Columns("GID"), testCases.Columns("ListGID"))
        End Sub

    End Class

End Namespace
