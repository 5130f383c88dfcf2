' Builds unexecuted SqlCommand objects that save one edited row for each of three record kinds.
' Each kind reads columns under its own prefix (PCPR_, PCWP_, PCBD_) and calls the stored
' procedure of the same name as its function. All three functions share the same pattern. They
' copy the row's fields into typed parameters, make @LineNum an input-output parameter, and append
' common trailing parameters for status, row version, acting user and save mode. The caller must
' attach a connection (and any transaction), execute the command, and then read @LineNum back.
' Nothing here touches the database.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Namespace Library
Partial Public Module SP

#Region " PC - Production Cert "

    ''' <summary>
    ''' Maps a PCPR_ row onto the PrdCert4PrintSave procedure. The result is typed as Object, so
    ''' callers must cast it back to SqlCommand before executing it. asSaveMode is passed through
    ''' untouched, and its meaning is left to the procedure.
    ''' </summary>
    Public Function PrdCert4PrintSave(ByVal aoDRV As DataRowView, _
                                      ByVal asSaveMode As String) As Object
        ' The command is created with no connection. It cannot run until the caller assigns one.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' With CommandType.StoredProcedure, CommandText holds only the procedure name.
            ' Parameters are then bound by name, so their order in the collection does not matter,
            ' but each name must match the procedure's declaration.
            .CommandText = "PrdCert4PrintSave"

            With .Parameters
                ' Values are taken straight from the row, so a DBNull field is sent as SQL NULL.
                ' Any column name missing from the view makes the indexer throw before the command
                ' is returned. For sized string types, SqlClient truncates longer input to the
                ' given size. For example, a 35-character number would reach the procedure as its
                ' first 30 characters.
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = aoDRV("PCPR_PCNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PCPR_LineNum")
                ' InputOutput lets the procedure overwrite the line number it was given. After
                ' execution, the caller can read the value back from this parameter, for example
                ' one assigned when a new line is saved. The row itself is not updated by this
                ' code.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@LotNum", SqlDbType.Int).Value = aoDRV("PCPR_LotNum")
                .Add("@PrdDate", SqlDbType.DateTime).Value = aoDRV("PCPR_PrdDate")
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("PCPR_ShiftCode")
                .Add("@IsOSO", SqlDbType.Bit).Value = aoDRV("PCPR_IsOSO")
                .Add("@JORMNum", SqlDbType.VarChar, 30).Value = aoDRV("PCPR_JORMNum")
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = aoDRV("PCPR_OGRNNum")
                .Add("@OGRNLineNum", SqlDbType.VarChar, 30).Value = aoDRV("PCPR_OGRNLineNum")
                .Add("@FinishQty", SqlDbType.Int).Value = aoDRV("PCPR_FinishQty")
                .Add("@WastedQty", SqlDbType.Int).Value = aoDRV("PCPR_WastedQty")
                .Add("@ImposingQty", SqlDbType.Int).Value = aoDRV("PCPR_ImposingQty")
                .Add("@BadFormeQty", SqlDbType.Int).Value = aoDRV("PCPR_BadFormeQty")
                .Add("@EffImposingQty", SqlDbType.Int).Value = aoDRV("PCPR_EffImposingQty")
                .Add("@RecordedPerson", SqlDbType.VarChar, 10).Value = aoDRV("PCPR_RecordedPerson")
                .Add("@RecordedDate", SqlDbType.DateTime).Value = aoDRV("PCPR_RecordedDate")
                .Add("@InitLocation", SqlDbType.NVarChar, 100).Value = aoDRV("PCPR_InitLocation")
                .Add("@CurrLocation", SqlDbType.NVarChar, 100).Value = aoDRV("PCPR_CurrLocation")
                .Add("@IsIn", SqlDbType.Bit).Value = aoDRV("PCPR_IsIn")
                .Add("@IsSpecialColor", SqlDbType.Bit).Value = aoDRV("PCPR_IsSpecialColor")
                .Add("@SpecialColorQty", SqlDbType.Int).Value = aoDRV("PCPR_SpecialColorQty")
                .Add("@IsBothSide", SqlDbType.Bit).Value = aoDRV("PCPR_IsBothSide")
                .Add("@IsChecked", SqlDbType.Bit).Value = aoDRV("PCPR_IsChecked")
                .Add("@IsNotSide", SqlDbType.Bit).Value = aoDRV("PCPR_IsNotSide")
                .Add("@IsSample", SqlDbType.Bit).Value = aoDRV("PCPR_IsSample")
                .Add("@SigText", SqlDbType.NVarChar, 20).Value = aoDRV("PCPR_SigText")
                .Add("@IsLast", SqlDbType.Bit).Value = aoDRV("PCPR_IsLast")
                .Add("@IsUnfinish", SqlDbType.Bit).Value = aoDRV("PCPR_IsUnfinish")
                .Add("@IsSuppliment", SqlDbType.Bit).Value = aoDRV("PCPR_IsSuppliment")
                .Add("@IsColorInspect", SqlDbType.Bit).Value = aoDRV("PCPR_IsColorInspect")
                .Add("@ColorInspectTime", SqlDbType.DateTime).Value = aoDRV("PCPR_ColorInspectTime")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("PCPR_Remark")

                ' Generic SP Parameters
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("PCPR_StatusCode")
                ' The row's stored version value is passed back so the procedure can compare it
                ' with the current one. The column must hold the timestamp bytes read earlier (or
                ' DBNull), not a converted value.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PCPR_RowVersion")
                ' The acting user comes from the shared login state, not from the row. A row
                ' recorded by one person and saved by another therefore carries both identities:
                ' @RecordedPerson from the row and @ActionBy from the login.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Declared as NVarChar with size 10, so a mode string longer than ten characters
                ' is cut to ten.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        ' The parameters hold values copied at build time. Edits made to the row after this return
        ' do not reach the command.
        Return loCmd
    End Function


    ''' <summary>
    ''' Maps a PCWP_ row onto PrdCert4WebpressSave. The head and the trailing generic parameters
    ''' match the print variant. The middle differs: it adds base, level, signature and remaining
    ''' quantities and a spray flag, and it omits the special-colour and colour-inspection fields.
    ''' </summary>
    Public Function PrdCert4WebpressSave(ByVal aoDRV As DataRowView, _
                                      ByVal asSaveMode As String) As Object
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4WebpressSave"

            With .Parameters
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = aoDRV("PCWP_PCNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PCWP_LineNum")
                ' As in the print variant, the procedure may return a line number here, and the
                ' caller reads it from the parameter after execution.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@LotNum", SqlDbType.Int).Value = aoDRV("PCWP_LotNum")
                .Add("@PrdDate", SqlDbType.DateTime).Value = aoDRV("PCWP_PrdDate")
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("PCWP_ShiftCode")
                .Add("@IsOSO", SqlDbType.Bit).Value = aoDRV("PCWP_IsOSO")
                .Add("@JORMNum", SqlDbType.VarChar, 30).Value = aoDRV("PCWP_JORMNum")
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = aoDRV("PCWP_OGRNNum")
                .Add("@OGRNLineNum", SqlDbType.VarChar, 30).Value = aoDRV("PCWP_OGRNLineNum")
                .Add("@FinishQty", SqlDbType.Int).Value = aoDRV("PCWP_FinishQty")
                .Add("@WastedQty", SqlDbType.Int).Value = aoDRV("PCWP_WastedQty")
                ' These four quantity columns must exist in any view passed to this function, even
                ' though the print variant never reads them.
                .Add("@BaseQty", SqlDbType.Int).Value = aoDRV("PCWP_BaseQty")
                .Add("@LevelQty", SqlDbType.Int).Value = aoDRV("PCWP_LevelQty")
                .Add("@SigQty", SqlDbType.Int).Value = aoDRV("PCWP_SigQty")
                .Add("@RemainQty", SqlDbType.Int).Value = aoDRV("PCWP_RemainQty")
                .Add("@ImposingQty", SqlDbType.Int).Value = aoDRV("PCWP_ImposingQty")
                .Add("@BadFormeQty", SqlDbType.Int).Value = aoDRV("PCWP_BadFormeQty")
                .Add("@EffImposingQty", SqlDbType.Int).Value = aoDRV("PCWP_EffImposingQty")
                .Add("@RecordedPerson", SqlDbType.VarChar, 10).Value = aoDRV("PCWP_RecordedPerson")
                .Add("@RecordedDate", SqlDbType.DateTime).Value = aoDRV("PCWP_RecordedDate")
                .Add("@InitLocation", SqlDbType.NVarChar, 100).Value = aoDRV("PCWP_InitLocation")
                .Add("@CurrLocation", SqlDbType.NVarChar, 100).Value = aoDRV("PCWP_CurrLocation")
                .Add("@IsIn", SqlDbType.Bit).Value = aoDRV("PCWP_IsIn")
                .Add("@IsLast", SqlDbType.Bit).Value = aoDRV("PCWP_IsLast")
                .Add("@IsSuppliment", SqlDbType.Bit).Value = aoDRV("PCWP_IsSuppliment")
                .Add("@IsSpray", SqlDbType.Bit).Value = aoDRV("PCWP_IsSpray")
                .Add("@IsUnfinish", SqlDbType.Bit).Value = aoDRV("PCWP_IsUnfinish")
                .Add("@IsChecked", SqlDbType.Bit).Value = aoDRV("PCWP_IsChecked")
                .Add("@IsSample", SqlDbType.Bit).Value = aoDRV("PCWP_IsSample")
                .Add("@SigText", SqlDbType.NVarChar, 20).Value = aoDRV("PCWP_SigText")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("PCWP_Remark")

                ' Generic SP Parameters
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("PCWP_StatusCode")
                ' Same version round-trip as the other variants, read from the PCWP_ column.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PCWP_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        ' Returned unexecuted. Running it, and handling any error the procedure raises, is left to
        ' the caller.
        Return loCmd
    End Function


    ''' <summary>
    ''' Maps a PCBD_ row onto PrdCert4BindSave. This variant has no imposing or bad-forme
    ''' quantities. Instead it carries piece, signature-count, fold and paper/knife counts together
    ''' with several layout flags.
    ''' </summary>
    Public Function PrdCert4BindSave(ByVal aoDRV As DataRowView, _
                                      ByVal asSaveMode As String) As Object
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4BindSave"

            With .Parameters
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = aoDRV("PCBD_PCNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PCBD_LineNum")
                ' The same input-output line-number contract applies here as in the other two
                ' builders.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@LotNum", SqlDbType.Int).Value = aoDRV("PCBD_LotNum")
                .Add("@PrdDate", SqlDbType.DateTime).Value = aoDRV("PCBD_PrdDate")
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("PCBD_ShiftCode")
                .Add("@IsOSO", SqlDbType.Bit).Value = aoDRV("PCBD_IsOSO")
                .Add("@JORMNum", SqlDbType.VarChar, 30).Value = aoDRV("PCBD_JORMNum")
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = aoDRV("PCBD_OGRNNum")
                .Add("@OGRNLineNum", SqlDbType.VarChar, 30).Value = aoDRV("PCBD_OGRNLineNum")
                ' FinishPiece is sent alongside FinishQty as a separate integer. The code keeps no
                ' relation between the two; any rule linking them rests with the procedure.
                .Add("@FinishPiece", SqlDbType.Int).Value = aoDRV("PCBD_FinishPiece")
                .Add("@FinishQty", SqlDbType.Int).Value = aoDRV("PCBD_FinishQty")
                .Add("@WastedQty", SqlDbType.Int).Value = aoDRV("PCBD_WastedQty")
                .Add("@BaseQty", SqlDbType.Int).Value = aoDRV("PCBD_BaseQty")
                .Add("@LevelQty", SqlDbType.Int).Value = aoDRV("PCBD_LevelQty")
                .Add("@SigQty", SqlDbType.Int).Value = aoDRV("PCBD_SigQty")
                .Add("@SigCount", SqlDbType.Int).Value = aoDRV("PCBD_SigCount")
                .Add("@FormePerFold", SqlDbType.Int).Value = aoDRV("PCBD_FormePerFold")
                ' This is the only fold-related string parameter, limited to ten characters. The
                ' neighbouring fold and piece fields are integers, so non-numeric values in those
                ' columns would fail when the command runs, not here.
                .Add("@FormeFoldCode", SqlDbType.VarChar, 10).Value = aoDRV("PCBD_FormeFoldCode")
                .Add("@PieceQty", SqlDbType.Int).Value = aoDRV("PCBD_PieceQty")
                .Add("@RemainQty", SqlDbType.Int).Value = aoDRV("PCBD_RemainQty")
                .Add("@RecordedPerson", SqlDbType.VarChar, 10).Value = aoDRV("PCBD_RecordedPerson")
                .Add("@RecordedDate", SqlDbType.DateTime).Value = aoDRV("PCBD_RecordedDate")
                .Add("@InitLocation", SqlDbType.NVarChar, 100).Value = aoDRV("PCBD_InitLocation")
                .Add("@CurrLocation", SqlDbType.NVarChar, 100).Value = aoDRV("PCBD_CurrLocation")
                .Add("@IsIn", SqlDbType.Bit).Value = aoDRV("PCBD_IsIn")
                .Add("@IsLast", SqlDbType.Bit).Value = aoDRV("PCBD_IsLast")
                .Add("@IsSuppliment", SqlDbType.Bit).Value = aoDRV("PCBD_IsSuppliment")
                .Add("@TransformNum", SqlDbType.Int).Value = aoDRV("PCBD_TransformNum")
                ' The source column is spelled PCBD_IsFoldOut. Column lookup in a DataRowView is
                ' not case-sensitive by default, so the mixed casing against the parameter name
                ' has no effect on binding.
                .Add("@IsFoldout", SqlDbType.Bit).Value = aoDRV("PCBD_IsFoldOut")
                .Add("@IsInset", SqlDbType.Bit).Value = aoDRV("PCBD_IsInset")
                .Add("@KnifeQty", SqlDbType.Int).Value = aoDRV("PCBD_KnifeQty")
                .Add("@PaperQty", SqlDbType.Int).Value = aoDRV("PCBD_PaperQty")
                .Add("@IsStrip", SqlDbType.Bit).Value = aoDRV("PCBD_IsStrip")
                .Add("@IsPiece", SqlDbType.Bit).Value = aoDRV("PCBD_IsPiece")
                .Add("@IsUnfinish", SqlDbType.Bit).Value = aoDRV("PCBD_IsUnfinish")
                .Add("@IsChecked", SqlDbType.Bit).Value = aoDRV("PCBD_IsChecked")
                .Add("@IsSample", SqlDbType.Bit).Value = aoDRV("PCBD_IsSample")
                .Add("@SigText", SqlDbType.NVarChar, 20).Value = aoDRV("PCBD_SigText")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("PCBD_Remark")

                ' Generic SP Parameters
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("PCBD_StatusCode")
                ' Version round-trip for the PCBD_ row. The trailing four parameters are identical
                ' in all three builders apart from the column prefix.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PCBD_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        ' As with the other builders, the caller casts, connects, executes and reads @LineNum
        ' afterwards.
        Return loCmd
    End Function
    
#End Region

End Module
End Namespace
