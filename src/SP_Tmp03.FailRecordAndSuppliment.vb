' Builds SqlCommand objects for stored procedures without running them. The procedures cover fail
' records and their detail lines, item supplements, paper and forme supplement printouts, and the
' packing, delivery and declaration code tables. Every function follows one pattern: create a new
' command, set it to CommandType.StoredProcedure, name the procedure, add any typed parameters,
' and return it with no connection. The caller must attach a connection and any transaction, then
' execute. Save functions read column values from a DataRowView, and many commands copy in
' LangSeqNum, CompanyCode or UserID as they stand when the function is called. Option Strict Off
' lets strings be assigned where other types are expected, and lets PackingSave omit its return
' type.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp03

    ''' <summary>
    ''' Filters fail records by status, record number, print number and print name. Each string is
    ''' sent exactly as given: an empty string reaches the procedure as an empty string, while a
    ''' Nothing argument leaves that parameter's Value unset, so the parameter is not sent at all.
    ''' </summary>
    Public Function FailRecordMasterList(ByVal asStatusCode As String _
                                       , ByVal asFRNum As String _
                                       , ByVal asPrintNum As String _
                                       , ByVal asPrintName As String _
                                        ) As SqlClient.SqlCommand

        ' A fresh command on every call means parameters from an earlier call never carry over.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            ' For stored procedures SqlClient binds parameters by name, so the order of the Add
            ' calls below does not matter, but each name must match the procedure exactly.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordMasterList"

            With .Parameters
                ' The size given to a string parameter caps what is transmitted. A status code
                ' longer than 10 characters is cut to 10 on the client rather than rejected.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = asFRNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' The print name is NVarChar, so non-ASCII text survives. The codes above are
                ' VarChar.
                .Add("@PrintName", SqlDbType.NVarChar, 50).Value = asPrintName
                ' TinyInt only holds 0 to 255, so LangSeqNum must fall in that range or the
                ' command fails when it executes.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        ' No Connection is set here. Executing the command before the caller assigns one raises
        ' InvalidOperationException.
        Return loCmd

    End Function
    ''' <summary>
    ''' Maps one fail-record row onto the save procedure. The row must expose every FRM_ column
    ''' named below, or Item throws. A DBNull cell passes through as SQL NULL.
    ''' </summary>
    Public Function FailRecordMasterSave(ByVal aoDRV As DataRowView _
                                , ByVal asSaveMode As String _
                                ) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordMasterSave"

            With .Parameters
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("FRM_FRNum")
                ' InputOutput sends the row's number and also receives whatever the procedure
                ' writes back. After execution the caller reads it from
                ' Parameters("@FRNum").Value.
                .Item("@FRNum").Direction = ParameterDirection.InputOutput
                ' The company comes from the shared CompanyCode, not from the row, so the saved
                ' record takes whatever company is current at build time.
                .Add("@Code", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV.Item("FRM_OrderDate")
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("FRM_PrintNum")
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("FRM_CustCode")
                .Add("@FRTCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("FRM_FailRecordTypeCode")
                ' No precision or scale is set on the Decimal parameters, so SqlClient derives
                ' them from each value it sends.
                .Add("@PrintQty", SqlDbType.Decimal).Value = aoDRV.Item("FRM_PrintQty")
                .Add("@FailQty", SqlDbType.Decimal).Value = aoDRV.Item("FRM_FailQty")
                .Add("@ApplyPerson", SqlDbType.VarChar, 10).Value = aoDRV.Item("FRM_ApplyPerson")
                .Add("@ApplyDate", SqlDbType.DateTime).Value = aoDRV.Item("FRM_ApplyDate")
                .Add("@FailDesc", SqlDbType.NVarChar, 50).Value = aoDRV.Item("FRM_FailDesc")
                .Add("@FailReason", SqlDbType.NVarChar, 1000).Value = aoDRV.Item("FRM_FailReason")
                .Add("@RespPerson", SqlDbType.VarChar, 10).Value = aoDRV.Item("FRM_RespPerson")
                .Add("@RespDept", SqlDbType.VarChar, 10).Value = aoDRV.Item("FRM_RespDept")
                .Add("@StoreLocation", SqlDbType.NVarChar, 50).Value = aoDRV.Item("FRM_StoreLocation")
                .Add("@ReworkQty", SqlDbType.Decimal).Value = aoDRV.Item("FRM_ReworkQty")
                .Add("@ReworkManhr", SqlDbType.Decimal).Value = aoDRV.Item("FRM_ReworkManhr")
                .Add("@ReworkMachinehr", SqlDbType.Decimal).Value = aoDRV.Item("FRM_ReworkMachinehr")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("FRM_StatusCode")

                ' The acting user is always UserID at build time, never a column of the row.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' Timestamp maps to a SQL Server rowversion. The bytes held in FRM_RowVersion are
                ' sent back unchanged, or NULL if the cell is DBNull.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("FRM_RowVersion")
                ' Char is fixed-length, so a shorter mode string arrives padded with trailing
                ' spaces up to 10 characters.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Sends no parameters at all, so the procedure alone decides which fail-record types come back
    ''' for the combo.
    ''' </summary>
    Public Function FailRecordTypeListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordTypeListCombo"
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Fetches a single fail record by number, with language-dependent text selected by LangSeqNum.
    ''' </summary>
    Public Function FailRecordMasterGetOne(ByVal asFRNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordMasterGetOne"

            With .Parameters
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = asFRNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Takes the same two parameters as FailRecordMasterGetOne, but returns the detail lines of
    ''' that record instead of its header.
    ''' </summary>
    Public Function FailRecordDetGetAll(ByVal asFRNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordDetGetAll"

            With .Parameters
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = asFRNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Removes one detail line, keyed by record number plus line number. The Integer line number
    ''' goes into a SmallInt parameter, so a value such as 40000 fails when the command executes,
    ''' not here.
    ''' </summary>
    Public Function FailRecordDetDel(ByVal asFRNum As String _
                            , ByVal aiLineNum As Integer _
                            ) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordDetDel"

            With .Parameters
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = asFRNum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With

        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Saves one detail line. The row must carry FRD_FRNum, FRD_LineNum,
    ''' FRD_FailRecordCommentTypeCode and FRD_Desc. Only the line number is read back after
    ''' execution.
    ''' </summary>
    Public Function FailRecordDetSave(ByVal aoDRV As DataRowView _
                            , ByVal asSaveMode As String _
                            ) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordDetSave"

            With .Parameters
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("FRD_FRNum")
                .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV.Item("FRD_LineNum")
                ' The line number is InputOutput, so a value the procedure writes back is
                ' available in Parameters("@LineNum").Value once the command has run.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@FRCTCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("FRD_FailRecordCommentTypeCode")
                ' The row's FRD_Desc column feeds a parameter named @Detail, so the names differ
                ' on each side.
                .Add("@Detail", SqlDbType.NVarChar, 500).Value = aoDRV.Item("FRD_Desc")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' This mode is VarChar, unlike the Char mode in the master saves, so it arrives
                ' without padding.
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
                ' Unlike the other saves, no row version is read from the row. NULL is sent on
                ' every call.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = DBNull.Value
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Like FailRecordTypeListCombo, it takes no input, and the procedure supplies the whole list.
    ''' </summary>
    Public Function FailRecordCommentTypeListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordCommentTypeListCombo"
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Reads one planning message line by number and line number. No language or user is sent, and
    ''' the same SmallInt range applies to the line number.
    ''' </summary>
    Public Function PlanningMsgDetGetOne(ByVal asPMSNum As String _
                                 , ByVal aiLineNum As Integer _
                                ) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlanningMsgDetGetOne"

            With .Parameters
                .Add("@PMSNum", SqlDbType.VarChar, 30).Value = asPMSNum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            End With

        End With

        Return loCmd

    End Function
    Public Function FailRecordDetGetOne(ByVal asFRNum As String _
                                 , ByVal aiLineNum As Integer _
                                ) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordDetGetOne"

            With .Parameters
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = asFRNum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            End With

        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Identifies the supplement only by its number and records UserID as the actor.
    ''' </summary>
    Public Function ItemSupplimentDel(ByVal asITMSNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSupplimentDel"

            With .Parameters
                .Add("@ITMSNum", SqlDbType.VarChar, 30).Value = asITMSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Takes the same two parameters as ItemSupplimentDel. Posting and deleting differ only in the
    ''' procedure name, so picking the wrong function silently performs the other action.
    ''' </summary>
    Public Function ItemSupplimentPost(ByVal asITMSNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSupplimentPost"

            With .Parameters
                .Add("@ITMSNum", SqlDbType.VarChar, 30).Value = asITMSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Filters supplements by status, supplement number, fail record number, an order-date range,
    ''' print number and print name.
    ''' </summary>
    Public Function ItemSupplimentList(ByVal asStatusCode As String _
                                       , ByVal asITMSNum As String _
                                       , ByVal asFRNum As String _
                                       , ByVal asOrderDate As String _
                                       , ByVal asOrderDateTo As String _
                                       , ByVal asPrintNum As String _
                                       , ByVal asPrintName As String _
                                        ) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSupplimentList"

            With .Parameters
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ITMSNum", SqlDbType.VarChar, 30).Value = asITMSNum
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = asFRNum
                ' The date bounds come in as strings and are stored as-is in DateTime parameters.
                ' SqlClient converts them when the command runs, so each must parse as a date
                ' under the current culture, and an empty string fails at execution.
                .Add("@OrderDate", SqlDbType.DateTime).Value = asOrderDate
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 50).Value = asPrintName
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Maps one supplement row onto the save procedure. It has the same structure as
    ''' FailRecordMasterSave: company and user are shared values, while every other input is a row
    ''' column.
    ''' </summary>
    Public Function ItemSupplimentSave(ByVal aoDRV As DataRowView _
                                , ByVal asSaveMode As String _
                                ) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSupplimentSave"

            With .Parameters
                .Add("@ITMSNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("ITMS_ITMSNum")
                ' InputOutput lets the procedure hand back a supplement number, which the caller
                ' reads from Parameters("@ITMSNum").Value after execution.
                .Item("@ITMSNum").Direction = ParameterDirection.InputOutput
                .Add("@Code", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV.Item("ITMS_OrderDate")
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("ITMS_PrintNum")
                .Add("@ItemNum", SqlDbType.VarChar, 10).Value = aoDRV.Item("ITMS_ItemNum")
                .Add("@SuppQty", SqlDbType.Decimal).Value = aoDRV.Item("ITMS_SuppQty")
                ' Unlike its neighbours, this column has no ITMS_ prefix, so the row view must
                ' expose a column named exactly UOM.
                .Add("@UOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("UOM")
                .Add("@SuppAmount", SqlDbType.Decimal).Value = aoDRV.Item("ITMS_SuppAmount")
                ' The supplement's link to a fail record is taken from ITMS_FailRecordNum and sent
                ' under the @FRNum name.
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("ITMS_FailRecordNum")
                .Add("@SuppReason", SqlDbType.NVarChar, 1000).Value = aoDRV.Item("ITMS_SuppReason")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("ITMS_StatusCode")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' Sends back the rowversion bytes stored in the row, or NULL when the cell is
                ' DBNull.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("ITMS_RowVersion")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With

        Return loCmd

    End Function
    Public Function ItemSupplimentGetOne(ByVal asITMSNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSupplimentGetOne"

            With .Parameters
                .Add("@ITMSNum", SqlDbType.VarChar, 30).Value = asITMSNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    Public Function PaperMasterSearch() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperMasterSearch"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                ' A parameter whose Value is still Nothing is not sent to the procedure. The
                ' procedure then uses its own default, or fails if it has none.
                .Add("@ItemNum", SqlDbType.VarChar, 20)
                .Add("@PaperName", SqlDbType.NVarChar, 50)

            End With
        End With

        Return loCmd

    End Function
    Public Function PaperMasterSearchOne() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperMasterSearchOne"

            With .Parameters
                .Add("@ItemNum", SqlDbType.VarChar, 20)
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Lists the fail records belonging to one print number, for a combo box, in the current
    ''' language.
    ''' </summary>
    Public Function FailRecordMasterListCombo(ByVal asPrintNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordMasterListCombo"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Builds the print-out query for one paper supplement, keyed by its supplement number.
    ''' </summary>
    Public Function Prn_PaperSuppliment(ByVal asITMSNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PaperSuppliment"

            With .Parameters
                .Add("@ITMSNum", SqlDbType.VarChar, 30).Value = asITMSNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Does the same for a forme supplement, keyed by an FRMS number.
    ''' </summary>
    Public Function Prn_FormeSuppliment(ByVal asFRMSNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_FormeSuppliment"

            With .Parameters
                .Add("@FRMSNum", SqlDbType.VarChar, 30).Value = asFRMSNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    Public Function FormeSupplimentClone(ByVal asFRMSNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSupplimentClone"

            With .Parameters
                .Add("@FRMSNum", SqlDbType.VarChar, 30).Value = asFRMSNum
                ' The number is sent in as the source and, being InputOutput, holds whatever the
                ' procedure writes to it after execution.
                .Item("@FRMSNum").Direction = ParameterDirection.InputOutput
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' The line number arrives as a String but fills an Int parameter. It is converted at
    ''' execution, so "3" becomes 3, while empty or non-numeric text makes execution fail.
    ''' </summary>
    Public Function JODetClone(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JODetClone"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' Int is wider than the SmallInt used for line numbers elsewhere in this module.
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' The three combo builders differ only in procedure name. Each sends just LangSeqNum.
    ''' </summary>
    Public Function PackingListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingListCombo"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    Public Function DeliveryListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeliveryListCombo"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    Public Function DeclarationListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeclarationListCombo"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Deletes one packing entry by its code and records UserID as the actor. DeliveryDel and
    ''' DeclarationDel follow the same shape.
    ''' </summary>
    Public Function PackingDel(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function
    Public Function DeliveryDel(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeliveryDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function
    Public Function DeclarationDel(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeclarationDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Lists packing entries with only the language parameter.
    ''' </summary>
    Public Function PackingList() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingList"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    Public Function DeliveryList() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeliveryList"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    Public Function DeclarationList() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeclarationList"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Fetches one packing entry by code. Unlike the list, no language is sent.
    ''' </summary>
    Public Function PackingGetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Fetches one delivery entry by code, with the same single parameter.
    ''' </summary>
    Public Function DeliveryGetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeliveryGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Fetches one declaration entry by code, with the same single parameter.
    ''' </summary>
    Public Function DeclarationGetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeclarationGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Declared without an As clause, so under Option Strict Off it returns Object. Callers receive
    ''' the SqlCommand as Object and must cast it or use late binding.
    ''' </summary>
    Public Function PackingSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingSave"

            With .Parameters
                ' The row's Code column is sent as input only. There is no InputOutput key here,
                ' unlike the other master saves.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                ' Bit accepts a Boolean cell. DBNull in the row is sent as NULL.
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")

                ' Reads the row version from a column named RowVersion, without any prefix.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' The mode is NVarChar here, whereas the master saves use Char and
                ' FailRecordDetSave uses VarChar.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd

    End Function

End Module
End Namespace
