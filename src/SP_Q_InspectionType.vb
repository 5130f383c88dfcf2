' Builds the command that fills the inspection type combo list.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region "Inspection Type"
    ''' <summary>
    ''' Takes no parameters, so the list does not depend on company or language.
    ''' </summary>
    Function InspectionTypeListCombo() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InspectionTypeListCombo"
        End With
        Return (loCmd)
    End Function
#End Region

End Module
End Namespace
