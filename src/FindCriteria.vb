' Builds a list of field-name and value pairs, each stored as a FindCriteriaUnit, in an array that
' gains one slot per Add.
Namespace Library
Public Class FindCriteria

#Region " Attributes "
    Private myCriteria() As FindCriteriaUnit
    Private myCount As Integer = 0
#End Region

#Region " Property "
    Public ReadOnly Property Criteria() As FindCriteriaUnit()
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
        ' With myCount at 0 this gives one slot, index 0, which stays Nothing.
        ReDim myCriteria(myCount)
    End Sub
#End Region

#Region " Methods "
    Public Sub Add(ByVal asFieldName As String, ByVal aoValue As Object)
        ' Incrementing first keeps Count equal to the highest filled index, so loops run from 1 to
        ' Count; e.g. three Adds leave four elements with index 0 empty.
        myCount += 1
        ReDim Preserve myCriteria(myCount)

        Dim loUnit As FindCriteriaUnit
        loUnit = New FindCriteriaUnit
        loUnit.FieldName = asFieldName
        loUnit.Value = aoValue

        myCriteria(myCount) = loUnit
    End Sub
#End Region

End Class

Public Class FindCriteriaUnit

#Region " Attributes "
    Public FieldName As String
    Public Value As Object
#End Region

End Class
End Namespace
