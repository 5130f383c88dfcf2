' Extends DataSet so that table relations can be described by name first and attached later, and
' keeps an SqlCommand alongside the data. Callers fill MyDataRelationCollection with
' myDataRelation entries that hold table and column names, load the tables, and then call
' ApplyRelation to turn each entry into a real DataRelation. myDataRelationCollection and
' BatchSQLCommand are typed lists over CollectionBase that hold relations and SqlCommand objects.
Imports System.Data.SqlClient

Namespace Library
''' <summary>
''' This is a design pattern for all "smart" typed datasets
''' </summary>
Public Class CustDataSet
    Inherits DataSet

#Region "Public Property"
    Private moCmd As SqlCommand
    Public Property SqlCommand() As SqlCommand
        Get
            Return moCmd
        End Get
        Set(ByVal Value As SqlCommand)
            moCmd = Value
        End Set
    End Property

    ' declare new collection to hold any relations between tables in a dataset
    Private mMyDataRelationCollection As New myDataRelationCollection
    ' make collection visible to callers 
    Public Property MyDataRelationCollection()
        Get
            Return mMyDataRelationCollection
        End Get
        Set(ByVal Relations)
            mMyDataRelationCollection = CType(Relations, myDataRelationCollection)
        End Set
    End Property
#End Region

#Region "Public Sub"
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub ApplyRelation()
        Try
            Dim oItem As myDataRelation
            Dim oRelation As myDataRelation
            For Each oItem In mMyDataRelationCollection
                oRelation = oItem
                ' Only the parent table and column are checked. A missing child table or column
                ' raises an exception in Add, which the Catch reports; it also ends the loop, so
                ' later entries are not applied.
                If MyBase.Tables.Contains(oRelation.ParentTableName) AndAlso _
                    MyBase.Tables(oRelation.ParentTableName).Columns.Contains(oRelation.ParentColumnName) Then
                    ' Relation names must be unique within the DataSet, so a second call to
                    ' ApplyRelation fails on the first entry that was already added.
                    MyBase.Relations.Add(oRelation.Name,
                        MyBase.Tables(oRelation.ParentTableName).Columns(oRelation.ParentColumnName),
                        MyBase.Tables(oRelation.ChildTableName).Columns(oRelation.ChildColumnName))
                End If
                oRelation = Nothing
            Next
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try

    End Sub
#End Region

End Class

Public Class myDataRelation
    Public Name As String
    Public ParentTableName As String
    Public ParentColumnName As String
    Public ChildTableName As String
    Public ChildColumnName As String
    Public Sub New(ByVal aName As String, ByVal aParentTableName As String, ByVal aParentColumnName As String, ByVal aChildTableName As String, ByVal aChildColumnName As String)
        Name = aName
        ParentTableName = aParentTableName
        ParentColumnName = aParentColumnName
        ChildTableName = aChildTableName
        ChildColumnName = aChildColumnName
    End Sub
End Class

''' <summary>
''' Add and Item only accept and return myDataRelation, which lets ApplyRelation enumerate the list
''' as that type.
''' </summary>
Public Class myDataRelationCollection
    Inherits CollectionBase

    Public Sub Add(ByVal amyDataRelation As myDataRelation)
        List.Add(amyDataRelation)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As myDataRelation
        Get
            Return CType(List(index), myDataRelation)
        End Get
    End Property

End Class


Public Class BatchSQLCommand
    Inherits CollectionBase
#Region "Public Sub"
    Public Sub Add(ByVal aCmd As SqlCommand)
        List.Add(aCmd)
    End Sub
#End Region
#Region "Public Property"
    Default Public ReadOnly Property Item(ByVal index As Integer) As SqlCommand
        Get
            Return CType(List(index), SqlCommand)
        End Get
    End Property
#End Region
End Class
End Namespace
