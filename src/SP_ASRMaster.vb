' Builds stored-procedure commands for three small code tables, one region each. Each table has a
' List builder, a delete-by-code builder, a Save builder driven by a DataRowView and a
' fetch-by-code builder. The OSORemark region also holds a language-aware combo list and
' OverseaOfficeList. Every builder only configures a SqlCommand, and the caller attaches a
' connection and executes it. The three Save builders read the same column set, so a row passed to
' any of them must expose Code, Desc_1, Desc_2, Desc_3, IsSuspend and RowVersion.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP
    #Region "OSOReason"

    ''' <summary>
    ''' Takes no parameters, so the procedure's whole result comes back and any filtering is left to
    ''' it or to the caller.
    ''' </summary>
    Public Function OSOReasonList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOReasonList"
        End With
        Return loCmd
    End Function

    Public Function OSOReasonDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOReasonDel"
            With .Parameters
                ' The delete is keyed by code alone, with UserID sent as the acting user.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Declared without an As clause, so callers receive the command typed as Object and need a
    ''' cast to use it as a SqlCommand under Option Strict.
    ''' </summary>
    Public Function OSOReasonSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOReasonSave"
            With .Parameters
                ' The row columns use underscores while the parameters do not, so Desc_1 feeds
                ' @Desc1 and so on. A missing column throws from the DataRowView indexer.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' RowVersion is passed through as Timestamp bytes. asSaveMode selects the
                ' procedure's save path and is sent unchanged as NVarChar.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function OSOReasonGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOReasonGetOne"
            ' Looks up a single code; a longer code is cut to the 10-character parameter size when
            ' sent.
            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With
        Return loCmd
    End Function

    #End Region

    #Region "PrePressFormeIssueType"

    Public Function PrePressFormeIssueTypeList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressFormeIssueTypeList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Has the same shape as OSOReasonDel; only the procedure name differs.
    ''' </summary>
    Public Function PrePressFormeIssueTypeDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressFormeIssueTypeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Uses the same columns and parameters as OSOReasonSave, including the Object return type; the
    ''' two differ only in procedure name.
    ''' </summary>
    Public Function PrePressFormeIssueTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressFormeIssueTypeSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function PrePressFormeIssueTypeGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressFormeIssueTypeGetOne"
            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With
        Return loCmd
    End Function

    #End Region

    #Region "OSORemark"

    Public Function OSORemarkListCombo() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSORemarkListCombo"
            With .Parameters
                ' This is the only list in the file that takes LangSeqNum, read when the command
                ' is built, so the procedure receives the current language sequence number.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    Public Function OSORemarkList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSORemarkList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sits in the OSORemark region but has its own procedure and takes no parameters.
    ''' </summary>
    Public Function OverseaOfficeList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverseaOfficeList"
        End With
        Return loCmd
    End Function

    Public Function OSORemarkDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSORemarkDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Mirrors OSOReasonSave field for field, so an OSORemark row must carry the same column names.
    ''' </summary>
    Public Function OSORemarkSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSORemarkSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up a single 10-character code, like the other fetch-by-code builders.
    ''' </summary>
    Public Function OSORemarkGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSORemarkGetOne"
            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With
        Return loCmd
    End Function

    #End Region

End Module
End Namespace
