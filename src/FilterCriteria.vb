' Gathers field-name and value pairs, one FilterCriteriaUnit per Add, in an array that grows by
' one slot each time.
Namespace Library
Public Class FilterCriteria

#Region " Attributes "
    Private myCriteria() As FilterCriteriaUnit
    Private myCount As Integer = 0
#End Region

#Region " Property "
    Public ReadOnly Property Criteria() As FilterCriteriaUnit()
        Get
            Return myCriteria
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return myCount
        End Get
    End Property
#End Region

#Region " New "
    Sub New()
        ' Creates a single slot, index 0, which is never filled; entries start at index 1.
        ReDim myCriteria(myCount)
    End Sub
#End Region

#Region "Methods"
    Public Sub Add(ByVal asFieldName As String, ByVal aoValue As Object)
        ' Count rises before the resize, so it always equals the last used index; after two Adds,
        ' Criteria has length 3 with items at 1 and 2.
        myCount += 1
        ReDim Preserve myCriteria(myCount)

        Dim loUnit As FilterCriteriaUnit
        loUnit = New FilterCriteriaUnit
        loUnit.FieldName = asFieldName
        loUnit.Value = aoValue

        myCriteria(myCount) = loUnit
    End Sub

#End Region

End Class

Public Class FilterCriteriaUnit
    Public FieldName As String
    Public Value As Object
End Class
End Namespace
