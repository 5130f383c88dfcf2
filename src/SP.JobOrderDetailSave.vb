' Builds, without running, the stored-procedure commands that save job order detail lines,
' signature rows, routing lines and machine types, that update routing quantities for a list of
' lines, and that fetch combo lists for one print number. Each function creates a new SqlCommand,
' names the procedure, and copies columns from a DataRowView or plain arguments into typed
' parameters that the procedure receives by name. Login.UserID and Login.LangSeqNum are read when
' the command is built, not when it runs. The caller owns the returned command and must set its
' Connection, and any Transaction, before executing it. Option Strict Off lets Object column
' values flow into String.Compare and lets MachineTypeSave omit its return type.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP
#Region "Job Order"
    ''' <summary>
    ''' Maps each JOD_ column of the row one-to-one onto a parameter of the same base name. Column
    ''' values are assigned as Object, so a DBNull column goes to the procedure as a database null.
    ''' Asking the DataRowView for a column it lacks throws instead of skipping the parameter.
    ''' </summary>
    Public Function JODetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameter
        Dim loParaColl As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JODetSave"

            ' Add returns the new SqlParameter, so each line creates the parameter and sets its
            ' Value in one step.
            loParaColl = .Parameters
            loParaColl.Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOD_PrintNum")
            loParaColl.Add("@LineNum", SqlDbType.Int).Value = aoDRV("JOD_LineNum")
            loParaColl.Add("@BookTitle", SqlDbType.NVarChar, 60).Value = aoDRV("JOD_BookTitle")
            loParaColl.Add("@ISBN", SqlDbType.NVarChar, 150).Value = aoDRV("JOD_ISBN")
            loParaColl.Add("@LangTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOD_LangTypeCode")
            loParaColl.Add("@LangTypeText", SqlDbType.NVarChar, 50).Value = aoDRV("JOD_LangTypeText")
            loParaColl.Add("@BindTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOD_BindTypeCode")
            loParaColl.Add("@BindStyle", SqlDbType.VarChar, 10).Value = aoDRV("JOD_BindStyle")
            loParaColl.Add("@CreditLineCode", SqlDbType.VarChar, 10).Value = aoDRV("JOD_CreditLineCode")
            loParaColl.Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("JOD_DimUOMCode")
            ' The third argument of Add sets Size only, so Precision and Scale are left at their
            ' defaults here and on every other Decimal parameter in this module.
            loParaColl.Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("JOD_DimHeight")
            loParaColl.Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("JOD_DimWidth")
            loParaColl.Add("@PrintQty", SqlDbType.Int).Value = aoDRV("JOD_PrintQty")
            loParaColl.Add("@SigCount", SqlDbType.Int).Value = aoDRV("JOD_SigCount")
            loParaColl.Add("@QtySample4Cust", SqlDbType.Int).Value = aoDRV("JOD_QtySample4Cust")
            loParaColl.Add("@QtySample4Fact", SqlDbType.Int).Value = aoDRV("JOD_QtySample4Fact")
            loParaColl.Add("@QtySample4Office", SqlDbType.Int).Value = aoDRV("JOD_QtySample4Office")
            loParaColl.Add("@QtySample4Sales", SqlDbType.Int).Value = aoDRV("JOD_QtySample4Sales")
            loParaColl.Add("@TextQty", SqlDbType.Int).Value = aoDRV("JOD_TextQty")
            loParaColl.Add("@WrapsQty", SqlDbType.Int).Value = aoDRV("JOD_WrapsQty")
            loParaColl.Add("@EndsQty", SqlDbType.Int).Value = aoDRV("JOD_EndsQty")
            loParaColl.Add("@UpKQty", SqlDbType.Int).Value = aoDRV("JOD_UpKQty")
            loParaColl.Add("@OzalidQty", SqlDbType.Int).Value = aoDRV("JOD_OzalidQty")
            loParaColl.Add("@FNGQty", SqlDbType.Int).Value = aoDRV("JOD_FNGQty")
            loParaColl.Add("@FNG", SqlDbType.NVarChar, 200).Value = aoDRV("JOD_FNG")
            ' The date parameters take the row value as is, so a row with no date sends a database
            ' null.
            loParaColl.Add("@ExpectedDeliDate", SqlDbType.DateTime).Value = aoDRV("JOD_ExpectedDeliDate")
            loParaColl.Add("@ActualDeliDate", SqlDbType.DateTime).Value = aoDRV("JOD_ActualDeliDate")
            loParaColl.Add("@ExpectedOzalidDate", SqlDbType.DateTime).Value = aoDRV("JOD_ExpectedOzalidDate")
            loParaColl.Add("@ExpectedPapReceiveDate", SqlDbType.DateTime).Value = aoDRV("JOD_ExpectedPapReceiveDate")
            loParaColl.Add("@PrdStartDate", SqlDbType.DateTime).Value = aoDRV("JOD_PrdStartDate")
            loParaColl.Add("@FNGOKDate", SqlDbType.DateTime).Value = aoDRV("JOD_FNGOKDate")
            loParaColl.Add("@SampleOKDate", SqlDbType.DateTime).Value = aoDRV("JOD_SampleOKDate")
            loParaColl.Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("JOD_Remark")
            ' The acting user comes from the current login, not from the row, so a row edited by
            ' one user and saved by another is recorded under the saver.
            loParaColl.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The row's RowVersion bytes travel as a Timestamp parameter, so the value read with
            ' the row reaches the procedure unchanged; a new row with no version yet sends a
            ' database null.
            loParaColl.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOD_RowVersion")
            ' Char is fixed length, so the procedure gets the save mode padded with trailing
            ' spaces up to ten characters.
            loParaColl.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' This name carries the JOD_ prefix, unlike the other parameters, and must match the
            ' procedure's parameter name exactly, because parameters are bound by name.
            loParaColl.Add("@JOD_SODBLineNum", SqlDbType.Int).Value = aoDRV("JOD_SODBLineNum")
        End With

        ' No connection is set here; the command only becomes runnable once the caller attaches
        ' one.
        Return loCmd
    End Function

    Public Function JOISSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String, ByVal abIsUpdateSig As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameter
        Dim loParaColl As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOISSave"

            loParaColl = .Parameters
            loParaColl.Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOIS_PrintNum")
            loParaColl.Add("@LineNum", SqlDbType.Int).Value = aoDRV("JOIS_LineNum")
            loParaColl.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_SubPrintNum")
            loParaColl.Add("@IsReference", SqlDbType.Bit).Value = aoDRV("JOIS_IsReference")
            loParaColl.Add("@RefPrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOIS_RefPrintNum")
            loParaColl.Add("@RefJOISLineNum", SqlDbType.Int).Value = aoDRV("JOIS_RefJOISLineNum")
            loParaColl.Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_BookPartCode")
            loParaColl.Add("@BookPartSeqNum", SqlDbType.SmallInt).Value = aoDRV("JOIS_BookPartSeqNum")
            loParaColl.Add("@FoldPPText", SqlDbType.NVarChar, 50).Value = aoDRV("JOIS_FoldPPText")
            loParaColl.Add("@FoldPP", SqlDbType.NVarChar, 50).Value = aoDRV("JOIS_FoldPP")
            loParaColl.Add("@FoldPPUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_FoldPPUOMCode")
            loParaColl.Add("@PartText", SqlDbType.NVarChar, 50).Value = aoDRV("JOIS_PartText")
            loParaColl.Add("@FormeQty", SqlDbType.SmallInt).Value = aoDRV("JOIS_FormeQty")
            loParaColl.Add("@FormeTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_FormeTypeCode")
            ' Sends an empty string when the column value is Nothing or database null, so the
            ' parameter is never left without a value.
            If aoDRV("JOIS_MakeupCoverCode") Is Nothing OrElse IsDBNull(aoDRV("JOIS_MakeupCoverCode")) Then
                loParaColl.Add("@MakeupCoverCode", SqlDbType.VarChar, 10).Value = ""
            Else
                loParaColl.Add("@MakeupCoverCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_MakeupCoverCode")
            End If

            ' The third argument makes the match ignore case, so "COVER10" counts as a cover and
            ' sends an empty makeup text code whatever the row holds, while "Text" sends the row's
            ' value. Or, not OrElse, means all three comparisons always run.
            If String.Compare(aoDRV("JOIS_BookPartCode"), "Cover", True) = 0 Or String.Compare(aoDRV("JOIS_BookPartCode"), "Cover10", True) = 0 Or String.Compare(aoDRV("JOIS_BookPartCode"), "Cover11", True) = 0 Then
                loParaColl.Add("@MakeupTextCode", SqlDbType.VarChar, 10).Value = ""
            Else
                loParaColl.Add("@MakeupTextCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_MakeupTextCode")
            End If

            ' From here the parameters are again straight copies of the row's columns.
            loParaColl.Add("@SigText", SqlDbType.NVarChar, 100).Value = aoDRV("JOIS_SigText")
            loParaColl.Add("@SigTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_SigTypeCode")
            loParaColl.Add("@FormeSetQty", SqlDbType.SmallInt).Value = aoDRV("JOIS_FormeSetQty")
            loParaColl.Add("@FormePieceQty", SqlDbType.SmallInt).Value = aoDRV("JOIS_FormePieceQty")
            loParaColl.Add("@ColorPosCQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorPosCQty")
            loParaColl.Add("@ColorPosSQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorPosSQty")
            loParaColl.Add("@ColorPosMQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorPosMQty")
            loParaColl.Add("@ColorPosFQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorPosFQty")
            loParaColl.Add("@ColorPosVQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorPosVQty")
            loParaColl.Add("@ColorNegCQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorNegCQty")
            loParaColl.Add("@ColorNegSQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorNegSQty")
            loParaColl.Add("@ColorNegMQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorNegMQty")
            loParaColl.Add("@ColorNegFQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorNegFQty")
            loParaColl.Add("@ColorNegVQty", SqlDbType.TinyInt).Value = aoDRV("JOIS_ColorNegVQty")
            loParaColl.Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_MachineTypeCode")
            loParaColl.Add("@NegMachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_NegMachineTypeCode")
            loParaColl.Add("@OnPressSheetUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_OnPressSheetUOMCode")
            loParaColl.Add("@OnPressSheetHeight", SqlDbType.Decimal, 9).Value = aoDRV("JOIS_OnPressSheetHeight")
            loParaColl.Add("@OnPressSheetWidth", SqlDbType.Decimal, 9).Value = aoDRV("JOIS_OnPressSheetWidth")
            loParaColl.Add("@OriQty", SqlDbType.Int).Value = aoDRV("JOIS_OriQty")
            loParaColl.Add("@SpareQty", SqlDbType.Int).Value = aoDRV("JOIS_SpareQty")
            loParaColl.Add("@SpareQty4Print", SqlDbType.Int).Value = aoDRV("JOIS_SpareQty4Print")
            loParaColl.Add("@SpareQty4Bind", SqlDbType.Int).Value = aoDRV("JOIS_SpareQty4Bind")
            ' UpQty is sent as VarChar text, not as a number like the other quantities.
            loParaColl.Add("@UpQty", SqlDbType.VarChar, 10).Value = aoDRV("JOIS_UpQty")
            loParaColl.Add("@IsFoldout", SqlDbType.Bit).Value = aoDRV("JOIS_IsFoldout")
            loParaColl.Add("@IsInset", SqlDbType.Bit).Value = aoDRV("JOIS_IsInset")
            loParaColl.Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("JOIS_Remark")
            ' As in JODetSave, the user comes from the login at build time.
            loParaColl.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loParaColl.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOIS_RowVersion")
            loParaColl.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' This flag comes from the caller's argument, not from any column of the row.
            loParaColl.Add("@IsUpdateSig", SqlDbType.Bit).Value = abIsUpdateSig
        End With

        Return loCmd
    End Function

    Public Function JORoutingSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameter
        Dim loParaColl As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingSave"

            loParaColl = .Parameters
            loParaColl.Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOR_PrintNum")
            ' The row's current line number is the input value; after execution the procedure's
            ' output value is in the returned command's Parameters("@LineNum").Value, and this
            ' function does not write it back to the row.
            loParaColl.Add("@LineNum", SqlDbType.Int).Value = aoDRV("JOR_LineNum")
            ' The direction is changed after Add, so the parameter keeps the Value it was just
            ' given as its input.
            loParaColl("@LineNum").Direction = ParameterDirection.InputOutput
            loParaColl.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = aoDRV("JOR_SubPrintNum")
            loParaColl.Add("@SeqNum", SqlDbType.Int).Value = aoDRV("JOR_SeqNum")
            loParaColl.Add("@ConsolVersionNum", SqlDbType.Int).Value = aoDRV("JOR_ConsolVersionNum")
            loParaColl.Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOR_RoutingTypeCode")
            loParaColl.Add("@RoutingCode", SqlDbType.VarChar, 10).Value = aoDRV("JOR_RoutingCode")
            loParaColl.Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("JOR_BookPartCode")
            loParaColl.Add("@BookPartSeqNum", SqlDbType.SmallInt).Value = aoDRV("JOR_BookPartSeqNum")
            loParaColl.Add("@PartText", SqlDbType.NVarChar, 50).Value = aoDRV("JOR_PartText")
            loParaColl.Add("@SigText", SqlDbType.NVarChar, 100).Value = aoDRV("JOR_SigText")
            loParaColl.Add("@SigTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOR_SigTypeCode")
            loParaColl.Add("@IsJoint", SqlDbType.Bit).Value = aoDRV("JOR_IsJoint")
            loParaColl.Add("@JointText", SqlDbType.NVarChar, 50).Value = aoDRV("JOR_JointText")
            loParaColl.Add("@FormeTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOR_FormeTypeCode")
            loParaColl.Add("@IsPositive", SqlDbType.Bit).Value = aoDRV("JOR_IsPositive")
            loParaColl.Add("@IsNegative", SqlDbType.Bit).Value = aoDRV("JOR_IsNegative")
            loParaColl.Add("@ColorNumPos", SqlDbType.Int).Value = aoDRV("JOR_ColorNumPos")
            loParaColl.Add("@ColorNumNeg", SqlDbType.Int).Value = aoDRV("JOR_ColorNumNeg")
            loParaColl.Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOR_MachineTypeCode")
            ' Routing and overs quantities go as Decimal here, though JORoutingQtyUpd sends the
            ' same names as Int.
            loParaColl.Add("@RoutingQty", SqlDbType.Decimal, 9).Value = aoDRV("JOR_RoutingQty")
            loParaColl.Add("@OversQty", SqlDbType.Decimal, 9).Value = aoDRV("JOR_OversQty")
            loParaColl.Add("@RoutingAssignedQty", SqlDbType.Decimal, 9).Value = aoDRV("JOR_RoutingAssignedQty")
            loParaColl.Add("@RoutingProducedQty", SqlDbType.Decimal, 9).Value = aoDRV("JOR_RoutingProducedQty")
            loParaColl.Add("@OSOAssignedQty", SqlDbType.Decimal, 9).Value = aoDRV("JOR_OSOAssignedQty")
            loParaColl.Add("@OSOProducedQty", SqlDbType.Decimal, 9).Value = aoDRV("JOR_OSOProducedQty")
            loParaColl.Add("@IsLastRouting", SqlDbType.Bit).Value = aoDRV("JOR_IsLastRouting")
            loParaColl.Add("@IsGenFromJO", SqlDbType.Bit).Value = aoDRV("JOR_IsGenFromJO")
            ' Remark allows 1000 characters here, against 500 in the other save commands.
            loParaColl.Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("JOR_Remark")
            loParaColl.Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JOR_StatusCode")
            ' RowVersion comes before ActionBy here, unlike the other functions; with a
            ' stored-procedure command the names, not the order, decide which argument each value
            ' fills.
            loParaColl.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOR_RowVersion")
            loParaColl.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loParaColl.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

        End With

        ' The caller reads the output line number from this same command object after executing
        ' it.
        Return loCmd
    End Function

    ''' <summary>
    ''' Updates routing and overs quantities for several lines of one print number in one call,
    ''' using plain arguments instead of a row.
    ''' </summary>
    Public Function JORoutingQtyUpd(ByVal asPrintNum As String, ByVal asLineNumList As String, ByVal aiRoutingQty As Integer, ByVal aiOversQty As Integer, ByVal aoRowVersion As Object) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameter
        Dim loParaColl As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingQtyUpd"

            loParaColl = .Parameters
            loParaColl.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' The whole list of line numbers goes as one VarChar string of up to 8000 characters;
            ' this function does not check or split it, so its format is whatever the caller
            ' builds.
            loParaColl.Add("@LineNum", SqlDbType.VarChar, 8000).Value = asLineNumList
            ' The quantities are Integer here, so the caller must round or truncate any fractional
            ' value before calling.
            loParaColl.Add("@RoutingQty", SqlDbType.Int).Value = aiRoutingQty
            loParaColl.Add("@OversQty", SqlDbType.Int).Value = aiOversQty
            loParaColl.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' One row version is sent for the whole list, taken from the caller as an Object and
            ' passed through unchanged.
            loParaColl.Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        ' As with the other builders, the command is returned unexecuted and without a connection.
        Return loCmd
    End Function
#End Region

#Region "Job Routing"
    ''' <summary>
    ''' With no As clause and Option Strict Off, this function returns Object; callers get the
    ''' SqlCommand typed as Object and must cast it to use its SqlCommand members.
    ''' </summary>
    Public Function MachineTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameter
        Dim loParaColl As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineTypeSave"

            loParaColl = .Parameters
            ' Maps MCT_ columns; the three description columns MCT_Desc_1 to MCT_Desc_3 feed
            ' @Desc1 to @Desc3.
            loParaColl.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("MCT_Code")
            loParaColl.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("MCT_Desc_1")
            loParaColl.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("MCT_Desc_2")
            loParaColl.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("MCT_Desc_3")
            loParaColl.Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("MCT_RoutingTypeCode")
            loParaColl.Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("MCT_WorkCentreTypeCode")
            loParaColl.Add("@UTCode", SqlDbType.VarChar, 10).Value = aoDRV("MCT_UTCode")
            loParaColl.Add("@SeqNo", SqlDbType.Int).Value = aoDRV("MCT_SeqNo")
            ' Color is a TinyInt, so a row value outside 0 to 255 fails when the command runs, not
            ' here.
            loParaColl.Add("@Color", SqlDbType.TinyInt).Value = aoDRV("MCT_Color")
            loParaColl.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("MCT_IsSuspend")
            loParaColl.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MCT_RowVersion")
            ' The acting user again comes from Login.UserID when the command is built.
            loParaColl.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' Unlike the job order saves, the save mode goes as NVarChar, so it is not padded to
            ' ten characters.
            loParaColl.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        End With

        Return loCmd
    End Function
#End Region

    ''' <summary>
    ''' Builds a list query for the detail lines of one print number, adding the login's language
    ''' sequence number.
    ''' </summary>
    Public Function JODetListCombo(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameter
        Dim loParaColl As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JODetListCombo"

            loParaColl = .Parameters
            loParaColl.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' The language number is read when the command is built, so a command reused after a
            ' language change still carries the old value.
            loParaColl.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as JODetListCombo but calls the sub print number list procedure, again with the
    ''' print number and the login's language number.
    ''' </summary>
    Public Function JOSubPrintNumListCombo(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameter
        Dim loParaColl As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumListCombo"

            loParaColl = .Parameters
            ' The print number is limited to 15 characters, the same size used for @PrintNum in
            ' every function above.
            loParaColl.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loParaColl.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function


End Module
End Namespace
