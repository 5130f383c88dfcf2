' Builds ready-to-run SqlCommand objects for named stored procedures covering paper allocation,
' unplanned receipts and issues, units of measure, item returns and several code tables. No method
' here opens a connection or executes anything, so the caller must attach a connection (and any
' transaction), run the command and dispose of it. Company code, language sequence and acting user
' are read from the shared Login module at build time, not passed in, so Login must be populated
' before any of these builders is called. Save builders copy fields from a DataRowView by column
' name, and some mark a key parameter InputOutput so the caller can read a generated number back
' after execution.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Web
Imports System.Data.SqlClient
Imports System.Math
Imports System.Environment
Imports TeeChart
Imports Microsoft.VisualBasic.Information
Imports Microsoft.VisualBasic.DateAndTime

Namespace Library
    Partial Public Module SP

#Region "Check Paper Allocated Qty"

        ''' <summary>
        ''' Has no declared return type, so under Option Strict Off it returns the command typed as
        ''' Object and callers must cast or late-bind. Parameters are added by name and value only,
        ''' so their SQL type is inferred from the .NET String and they are sent as Unicode text.
        ''' The same PANum and ItemNumActual pair is used by PapAlloPOGetSum, so the lot total and
        ''' the PO total can be fetched for one item side by side.
        ''' </summary>
        Public Function PapAlloLotGetSum(ByVal asPANum As String, ByVal asItemNumActual As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloLotGetSum"

            With loCmd.Parameters
                .Add("@PANum", asPANum)
                .Add("@ItemNumActual", asItemNumActual)
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' Mirror of PapAlloLotGetSum with identical parameters, aimed at the PO allocation total
        ''' rather than the lot total for the same PANum and item.
        ''' </summary>
        Public Function PapAlloPOGetSum(ByVal asPANum As String, ByVal asItemNumActual As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloPOGetSum"

            With loCmd.Parameters
                .Add("@PANum", asPANum)
                .Add("@ItemNumActual", asItemNumActual)
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' Takes only the PANum. Clearing every allocation for one PANum needs both this command
        ''' and PapAlloPODelAll to run; whether they share a transaction is left to the caller.
        ''' </summary>
        Public Function PapAlloLotDelAll(ByVal asPANum As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloLotDelAll"

            With loCmd.Parameters
                .Add("@PANum", asPANum)
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' PO-side counterpart of PapAlloLotDelAll, keyed by PANum alone and built the same untyped
        ''' way.
        ''' </summary>
        Public Function PapAlloPODelAll(ByVal asPANum As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloPODelAll"

            With loCmd.Parameters
                .Add("@PANum", asPANum)
            End With

            Return loCmd
        End Function

#End Region

#Region "Unplan GRN"
        ''' <summary>
        ''' Declares a typed return and explicit SqlDbType parameters, unlike the allocation
        ''' builders above. CompanyCode and LangSeqNum come from Login, so two users with different
        ''' logins get differently scoped lists from the same arguments.
        ''' </summary>
        Public Function UnplanGRNList(ByVal asStatusCode As String, ByVal asUGRNNum As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, ByVal asWarehouseCode As String, ByVal asMatTypeCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "UnplanGRNList"

            With loCmd.Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@UGRNNum", SqlDbType.VarChar, 15).Value = asUGRNNum
                ' The date arrives as a String and is stored in a DateTime parameter, so it has to
                ' be text the client can convert to a DateTime when the command executes, or
                ' execution fails.
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            End With

            Return loCmd
        End Function
#End Region

#Region "Unplan Issue"
        Public Function UnplanIssueList(ByVal asStatusCode As String, ByVal asUPINum As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, ByVal asMatTypeCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "UnplanIssueList"

            With loCmd.Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = asUPINum
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            End With

            Return loCmd
        End Function
#End Region

#Region "Paper Allocate Detail"
        ''' <summary>
        ''' All four values are passed as Strings with inferred types, so AlloQty travels as text
        ''' and the server must convert it to a number. PANum, ItemNum and LotNum together are the
        ''' same key PapAlloLotDel later takes to remove the row.
        ''' </summary>
        Public Function PapAlloLotAdd(ByVal asPANum As String, ByVal asItemNum As String, ByVal asLotNum As String, ByVal asAlloQty As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloLotAdd"

            With loCmd.Parameters
                .Add("@PANum", asPANum)
                .Add("@ItemNum", asItemNum)
                .Add("@LotNum", asLotNum)
                .Add("@AlloQty", asAlloQty)
            End With

            Return loCmd
        End Function


        Public Function PapAlloPOAdd(ByVal asPANum As String, ByVal asPONum As String, ByVal asPODLineNum As String, ByVal asAlloQty As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloPOAdd"

            With loCmd.Parameters
                .Add("@PANum", asPANum)
                .Add("@PONum", asPONum)
                .Add("@PODLineNum", asPODLineNum)
                .Add("@AlloQty", asAlloQty)
                .Add("@ActionBy", Login.LoginID)
            End With

            Return loCmd
        End Function


        ''' <summary>
        ''' Takes the same three-part key PapAlloLotAdd inserted with, minus the quantity.
        ''' </summary>
        Public Function PapAlloLotDel(ByVal asPANum As String, ByVal asItemNum As String, ByVal asLotNum As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloLotDel"

            With loCmd.Parameters
                .Add("@PANum", asPANum)
                .Add("@ItemNum", asItemNum)
                .Add("@LotNum", asLotNum)
            End With

            Return loCmd
        End Function


        ''' <summary>
        ''' PO counterpart of PapAlloLotDel, keyed by PANum, PONum and PODLineNum.
        ''' </summary>
        Public Function PapAlloPODel(ByVal asPANum As String, ByVal asPONum As String, ByVal asPODLineNum As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloPODel"

            With loCmd.Parameters
                .Add("@PANum", asPANum)
                .Add("@PONum", asPONum)
                .Add("@PODLineNum", asPODLineNum)
            End With

            Return loCmd
        End Function
#End Region

#Region "Paper Allocation"
        ''' <summary>
        ''' Eight caller filters plus CompanyCode and LangSeqNum from Login. The text filters have
        ''' fixed sizes, so the SqlClient truncates longer input to that size before sending it.
        ''' </summary>
        Public Function PapAlloList(ByVal asStatusCode As String, ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asPMNum As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, ByVal asPMCreatorName As String, ByVal asPurchaserName As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PapAlloList"

            With loCmd.Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' NVarChar keeps non-ASCII print names intact. For example, a 120-character search
                ' text is cut to its first 100 characters.
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' The size of 1 has no effect, because Int is a fixed-length type whose size
                ' SqlClient ignores.
                .Add("@LangSeqNum", SqlDbType.Int, 1).Value = Login.LangSeqNum
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@PMCreatorName", SqlDbType.NVarChar, 50).Value = asPMCreatorName
                .Add("@PurchaserName", SqlDbType.NVarChar, 50).Value = asPurchaserName
            End With

            Return loCmd

        End Function

#End Region

#Region "UOM"

        ''' <summary>
        ''' No parameters; the procedure receives nothing from the caller or from Login.
        ''' </summary>
        Public Function UOMList() As SqlCommand

            Dim loCmd As New SqlCommand
            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "UOMList"

            Return loCmd
        End Function

        Public Function UOMDel(ByVal asUOMCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "UOMDel"

            With loCmd.Parameters
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = asUOMCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' Reads UOM_-prefixed columns from the DataRowView by name, so the view must contain each
        ''' of them or the indexer throws before the command is built. DBNull values in the row are
        ''' sent as SQL NULL, and asSaveMode is passed through unchanged, so the set of valid mode
        ''' strings is decided between the caller and the procedure.
        ''' </summary>
        Public Function UOMSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "UOMSave"

            With loCmd.Parameters
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("UOM_Code")
                .Add("@Desc_1", SqlDbType.NVarChar, 50).Value = aoDRV("UOM_Desc_1")
                .Add("@Desc_2", SqlDbType.NVarChar, 50).Value = aoDRV("UOM_Desc_2")
                .Add("@Desc_3", SqlDbType.NVarChar, 50).Value = aoDRV("UOM_Desc_3")
                .Add("@Type", SqlDbType.VarChar, 10).Value = aoDRV("UOM_Type")
                ' The Bit parameters take the row's values directly, so each of these columns must
                ' hold a Boolean, 0/1 or DBNull.
                .Add("@IsRndNearOne", SqlDbType.Bit).Value = aoDRV("UOM_IsRndNearOne")
                .Add("@IsStockUOM4Pap", SqlDbType.Bit).Value = aoDRV("UOM_IsStockUOM4Pap")
                .Add("@IsStockUOM4Itm", SqlDbType.Bit).Value = aoDRV("UOM_IsStockUOM4Itm")
                .Add("@IsStockUOM4CustItem", SqlDbType.Bit).Value = aoDRV("UOM_IsStockUOM4CustItem")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("UOM_IsSuspend")
                ' The row's timestamp, as it was when the row was loaded, is sent back alongside
                ' the edited fields.
                .Add("@UOMRowVersion", SqlDbType.Timestamp).Value = aoDRV("UOM_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' Fetches one unit by code, the same 10-character code that UOMDel and UOMSave use.
        ''' </summary>
        Public Function UOMGetOne(ByVal asUOMCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "UOMGetOne"

            With loCmd.Parameters
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = asUOMCode
            End With

            Return loCmd
        End Function
#End Region

        ''' <summary>
        ''' Parameterless list builder, sitting outside any region.
        ''' </summary>
        Public Function PaperGrainListCombo() As SqlCommand

            Dim loCmd As New SqlCommand
            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "PaperGrainListCombo"

            Return loCmd
        End Function

#Region "Item Return Master"
        ''' <summary>
        ''' Single parameter, the 15-character return number also used by the delete and detail
        ''' builders below.
        ''' </summary>
        Public Function ItemReturnMasterGetOne(ByVal asITRNum As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnMasterGetOne"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
            End With

            Return loCmd
        End Function

        Public Function ItemReturnMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnMasterSave"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = aoDRV("ITRM_ITRNum")
                .Item("@ITRNum").Direction = ParameterDirection.InputOutput
                ' CompanyCode comes from Login rather than the row, so a saved return is always
                ' tagged with the current login's company.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRM_MatTypeCode")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ITRM_OrderDate")
                .Add("@HasJobRef", SqlDbType.Bit).Value = aoDRV("ITRM_HasJobRef")
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("ITRM_PrintNum")
                .Add("@DeptCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRM_DeptCode")
                .Add("@ReturnReasonCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRM_ReturnReasonCode")
                .Add("@WarehousemanCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRM_WarehousemanCode")
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRM_WarehouseCode")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("ITRM_Remark")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ITRM_RowVersion")
                ' Declared Char here, while UOMSave and AccountSave declare @SaveMode as NVarChar.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With

            Return loCmd
        End Function

        Public Function ItemReturnMasterDel(ByVal asITRNum As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnMasterDel"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function
#End Region

#Region "Item Return Detail"
        ''' <summary>
        ''' Passes LangSeqNum from Login along with the return number, so line descriptions come
        ''' back in the login's language.
        ''' </summary>
        Public Function ItemReturnDetGetAll(ByVal asITRNum As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnDetGetAll"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' A line is addressed by the return number plus an integer line number. The same pair is
        ''' used by ItemReturnDetDel.
        ''' </summary>
        Public Function ItemReturnDetGetOne(ByVal asITRNum As String, ByVal aiLineNum As Integer) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnDetGetOne"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With

            Return loCmd
        End Function

        Public Function ItemReturnDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnDetSave"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = aoDRV("ITRD_ITRNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("ITRD_LineNum")
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@MINum", SqlDbType.VarChar, 15).Value = aoDRV("ITRD_MINum")
                .Add("@MILineNum", SqlDbType.Int).Value = aoDRV("ITRD_MILineNum")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("ITRD_ItemNum")
                .Add("@IssueLotNum", SqlDbType.VarChar, 15).Value = aoDRV("ITRD_IssueLotNum")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRD_UOMCode")
                ' The size argument of 9 is the only size given. Precision and scale are not set
                ' here.
                .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("ITRD_Qty")
                .Add("@WHLocationCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRD_WHLocationCode")
                .Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRD_InventTypeCode")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("ITRD_Remark")
                ' Sends the line's timestamp back with the save, as the master save does with
                ' ITRM_RowVersion.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ITRD_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With

            Return loCmd
        End Function

        Public Function ItemReturnDetDel(ByVal asITRNum As String, ByVal aiLineNum As Integer) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnDetDel"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function
#End Region

        ''' <summary>
        ''' Declares the variable and constructs it in two steps, but the result is the same
        ''' parameterless command as the other combo builders.
        ''' </summary>
        Public Function ReturnReasonListCombo() As SqlCommand
            Dim loCmd As SqlCommand

            loCmd = New SqlCommand
            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ReturnReasonListCombo"

            Return loCmd
        End Function


#Region "Account List"
        ''' <summary>
        ''' Parameterless. The account builders use unprefixed column names (Code, Desc_1,
        ''' RowVersion), the same shape AddressTypeSave expects.
        ''' </summary>
        Public Function AccountList() As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AccountList"

            Return loCmd
        End Function

        Public Function AccountDel(ByVal asCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AccountDel"

            With loCmd.Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' Untyped return. It reads Code, Desc_1 to Desc_3, IsSuspend and RowVersion from the row,
        ''' so a DataRowView built for AddressTypeSave fits here as well. Description parameters are
        ''' NVarChar(50), so longer text is truncated on send.
        ''' </summary>
        Public Function AccountSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AccountSave"

            With loCmd.Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' Looks up one account by the same code AccountDel and AccountSave use.
        ''' </summary>
        Public Function AccountGetOne(ByVal asCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AccountGetOne"

            With loCmd.Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With

            Return loCmd
        End Function
#End Region

#Region "Address Type List"
        ''' <summary>
        ''' Parameterless list builder for address types.
        ''' </summary>
        Public Function AddressTypeList() As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AddressTypeList"

            Return loCmd
        End Function

        ''' <summary>
        ''' Identical to AccountDel apart from the procedure name.
        ''' </summary>
        Public Function AddressTypeDel(ByVal asCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AddressTypeDel"

            With loCmd.Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' Same parameter set and row columns as AccountSave, only the procedure name differs.
        ''' </summary>
        Public Function AddressTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AddressTypeSave"

            With loCmd.Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' Single-code lookup matching AddressTypeDel and AddressTypeSave.
        ''' </summary>
        Public Function AddressTypeGetOne(ByVal asCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AddressTypeGetOne"

            With loCmd.Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With

            Return loCmd
        End Function
#End Region

#Region "Area"
        ''' <summary>
        ''' Parameterless list builder.
        ''' </summary>
        Public Function AreaList() As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AreaList"

            Return loCmd
        End Function

        ''' <summary>
        ''' Sits inside the Area region but targets a separate procedure and takes no parameters.
        ''' </summary>
        Public Function VehicleNumList() As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "VehicleNumList"

            Return loCmd
        End Function

        ''' <summary>
        ''' Same code-plus-ActionBy pattern as the other delete builders.
        ''' </summary>
        Public Function AreaDel(ByVal asCode As String) As SqlCommand
            Dim loCmd As New SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "AreaDel"

            With loCmd.Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function
#End Region

    End Module
End Namespace
