' Builds stored-procedure SqlCommand objects without executing them, one function per procedure,
' for item-by-vendor saves, JO print sections, button rights, JO and PM voids, user profiles,
' system parameters, item lot splits and material allocation. Each function sets
' CommandType.StoredProcedure, names the procedure, and fills parameters from its arguments, from
' DataRowView columns, and from the shared values UserID, CompanyCode, LangSeqNum and
' Login.EmplCode. Those shared values are read when the command is built, not when it runs. No
' connection, transaction or timeout is set, so the caller must attach them and execute. Any
' InputOutput parameters are then read back from the same command object.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region "Item By Vendor"

    ''' <summary>
    ''' No return type is declared, so the function returns its SqlCommand as Object and callers
    ''' must cast it or use late binding. Every value comes from a named ITMV_ column of aoDRV, so a
    ''' view lacking one of those columns throws while the parameters are being built.
    ''' </summary>
    Public Function ItemByVendorSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemByVendorSave"
            With .Parameters
                ' With a size given, a longer string is cut to that size when sent rather than
                ' rejected here: a 25-character item code arrives as its first 20 characters.
                .Add("@Code", SqlDbType.VarChar, 20).Value = aoDRV("ITMV_ItemNum")
                ' The column value is assigned as it stands and converted to SmallInt only at
                ' execution; a DBNull in the row goes to the procedure as SQL NULL.
                .Add("@LineNumOri", SqlDbType.SmallInt).Value = aoDRV("ITMV_LineNum_Ori")

                'di sp, line num yg direturn adalah line yg aktif (valid = 1)
                '      tp di sini line yg direferensi adalah lama (valid = 0)
                '      jd perlu diberikan aoDRV("ITMV_LineNum_Ori") untuk direferensikan di SP
                .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("ITMV_LineNum")

                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV("ITMV_SuppCode")
                .Add("@VendItemNum", SqlDbType.NVarChar, 50).Value = aoDRV("ITMV_VendItemNum")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("ITMV_UOMCode")
                .Add("@CurrCode", SqlDbType.VarChar, 10).Value = aoDRV("ITMV_CurrCode")
                ' The 9 sets Size, not Precision or Scale; those stay at their defaults, so they
                ' are taken from the decimal value actually supplied.
                .Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("ITMV_UnitPrice")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("ITMV_Remark")
                ' The rowversion bytes are passed back exactly as they were read with the row;
                ' nothing here refreshes them.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ITMV_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID 'User login

                ' Sent as NVarChar(10), whereas the lot split saves send @SaveMode as Char(10);
                ' the mode text is whatever the caller chose and is interpreted only by the
                ' procedure.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Unlike ItemByVendorSave, this declares As SqlCommand, so callers get a typed result.
    ''' </summary>
    Public Function ItemByVendorGetOne(ByVal asCode As String, ByVal asLineNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemByVendorGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 20).Value = asCode
                ' IIf evaluates both branches and yields Object. An empty asLineNum becomes SQL
                ' NULL, and so does Nothing, because VB string comparison treats Nothing as equal
                ' to "". Text such as "3" is converted to 3 at execution, and non-numeric text
                ' fails only then.
                .Add("@LineNum", SqlDbType.SmallInt).Value = IIf(asLineNum = "", DBNull.Value, asLineNum)
            End With
        End With
        Return loCmd

    End Function

#End Region

#Region "Printing"
    ''' <summary>
    ''' Each PRN_JO function takes the same print number and differs only in the procedure name, so
    ''' one printout is built by running the main and Sub commands with one shared key.
    ''' </summary>
    Public Function PRN_JO(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                ' VarChar(15): a longer print number is truncated when sent, so two numbers
                ' sharing their first 15 characters would reach the procedure as the same key.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' Same shape as PRN_JO; only the procedure name differs.
    ''' </summary>
    Public Function PRN_JO_SubDet(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubDet"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd

    End Function

    Public Function PRN_JO_SubIS(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubIS"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd

    End Function

    Public Function PRN_JO_SubRouting(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubRouting"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd

    End Function

    Public Function PRN_JO_SubBPM(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubBPM"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd

    End Function

    Public Function PRN_JO_SubCPM(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubCPM"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd

    End Function

    Public Function PRN_JO_SubPPM(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubPPM"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd

    End Function

    Public Function PRN_JO_SubSigCount(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubSigCount"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd

    End Function
#End Region

#Region "User Button Function Rights"

    ''' <summary>
    ''' The user code always comes from the shared UserID, so rights can only be asked for the
    ''' logged-in user. Form and instance names are limited to 50 characters each.
    ''' </summary>
    Public Function UserButtonFunctionGetRights(ByVal asFormName As String, ByVal asInstanceName As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserButtonFunctionGetRights"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@UserCode", SqlDbType.VarChar, 10).Value = UserID
                .Add("@FormName", SqlDbType.VarChar, 50).Value = asFormName
                .Add("@InstanceName", SqlDbType.VarChar, 50).Value = asInstanceName
            End With
        End With
        Return loCmd

    End Function

#End Region

#Region "JO Void"

    ''' <summary>
    ''' Only the print number and the acting user are sent. There are no output parameters, so any
    ''' outcome must come back as a result set or an error from the procedure.
    ''' </summary>
    Public Function JOMasterVoid(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterVoid"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd

    End Function

#End Region

#Region "PM Void"

    Public Function PMMasterVoid(ByVal asPMNum As String, ByVal asVoidType As String, ByVal asSPCaller As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMMasterVoid"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                ' asVoidType is a string assigned to a TinyInt parameter and converted at
                ' execution. It must hold a whole number from 0 to 255: "2" becomes 2, while "300"
                ' or "" fails when the command runs.
                .Add("@VoidType", SqlDbType.TinyInt).Value = asVoidType
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SPCaller", SqlDbType.VarChar, 30).Value = asSPCaller
                .Add("@ReturnErr", SqlDbType.NVarChar, 50).Value = ""
                ' Setting Direction after Add is what makes the value come back; left as Input,
                ' the parameter would keep the empty string.
                .Item("@ReturnErr").Direction = ParameterDirection.InputOutput
                .Add("@ReturnSub1", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@ReturnSub1").Direction = ParameterDirection.InputOutput
                .Add("@ReturnSub2", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@ReturnSub2").Direction = ParameterDirection.InputOutput
            End With
        End With
        Return loCmd

    End Function
#End Region

#Region "User Profile"

    ''' <summary>
    ''' No parameters at all; the command only names the procedure.
    ''' </summary>
    Public Function UserProfileListCombo() As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserProfileListCombo"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
        End With
        Return loCmd

    End Function

#End Region

#Region "System Param"

    Public Function SystemParGetOne(ByVal asCode As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SystemParGetOne"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                ' Codes longer than 30 characters are cut to 30 when sent.
                .Add("@Code", SqlDbType.VarChar, 30).Value = asCode
            End With
        End With
        Return loCmd

    End Function
#End Region

#Region "Item Lot Split "

    ''' <summary>
    ''' Company and language come from shared values and the rest from arguments. All five arguments
    ''' are strings, including the two order dates.
    ''' </summary>
    Public Function ItemLotSplitList(ByVal asStatusCode As String, ByVal asItemNum As String, _
                                     ByVal asMatTypeCode As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemLotSplitList"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                ' Date strings are assigned to DateTime parameters and converted only when the
                ' command runs, so text that cannot be read as a date fails at execution, not
                ' here. An empty string is not turned into NULL the way ItemByVendorGetOne treats
                ' an empty line number.
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
            End With
        End With
        Return loCmd

    End Function

    Public Function ItemLotSplitMasterGetOne(ByVal asILSNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemLotSplitMasterGetOne"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@ILSNum", SqlDbType.VarChar, 15).Value = asILSNum
                ' The language sequence is sent as TinyInt from the shared LangSeqNum, so the same
                ' ILS number can come back with texts in the session's language.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' Returns Object like ItemByVendorSave. It reads ILSM_ columns for an Old set and a New set,
    ''' each with a lot number, warehouse, location, inventory type and three quantities, plus the
    ''' header fields.
    ''' </summary>
    Public Function ItemLotSplitMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemLotSplitMasterSave"
            With .Parameters
                .Add("@ILSNum", SqlDbType.VarChar, 15).Value = aoDRV("ILSM_ILSNum")
                ' InputOutput lets the procedure hand back a number in @ILSNum; after execution
                ' the caller reads it from this parameter, limited to 15 characters. A DBNull in
                ' ILSM_ILSNum is sent as NULL.
                .Item("@ILSNum").Direction = ParameterDirection.InputOutput
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ILSM_OrderDate")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("ILSM_ItemNum")
                .Add("@LotNumOld", SqlDbType.VarChar, 15).Value = aoDRV("ILSM_LotNumOld")
                .Add("@WarehouseCodeOld", SqlDbType.VarChar, 10).Value = aoDRV("ILSM_WarehouseCodeOld")
                .Add("@WHLocationOld", SqlDbType.VarChar, 15).Value = aoDRV("ILSM_WHLocationOld")
                .Add("@InventTypeCodeOld", SqlDbType.VarChar, 10).Value = aoDRV("ILSM_InventTypeCodeOld")
                .Add("@AvailQtyOld", SqlDbType.Decimal, 9).Value = aoDRV("ILSM_AvailQtyOld")
                .Add("@AllocQtyOld", SqlDbType.Decimal, 9).Value = aoDRV("ILSM_AllocQtyOld")
                .Add("@ReserveQtyOld", SqlDbType.Decimal, 9).Value = aoDRV("ILSM_ReserveQtyOld")
                .Add("@LotNumNew", SqlDbType.VarChar, 15).Value = aoDRV("ILSM_LotNumNew")
                .Add("@WarehouseCodeNew", SqlDbType.VarChar, 10).Value = aoDRV("ILSM_WarehouseCodeNew")
                .Add("@WHLocationNew", SqlDbType.VarChar, 15).Value = aoDRV("ILSM_WHLocationNew")
                .Add("@InventTypeCodeNew", SqlDbType.VarChar, 10).Value = aoDRV("ILSM_InventTypeCodeNew")
                .Add("@AvailQtyNew", SqlDbType.Decimal, 9).Value = aoDRV("ILSM_AvailQtyNew")
                .Add("@AllocQtyNew", SqlDbType.Decimal, 9).Value = aoDRV("ILSM_AllocQtyNew")
                .Add("@ReserveQtyNew", SqlDbType.Decimal, 9).Value = aoDRV("ILSM_ReserveQtyNew")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("ILSM_Remark")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ILSM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' @RowVersion follows @ActionBy here, unlike in ItemByVendorSave, but stored
                ' procedure parameters are matched by name, so their order in the collection does
                ' not matter.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ILSM_RowVersion")
                ' Char(10) is a fixed-length type, unlike the NVarChar used for @SaveMode in
                ' ItemByVendorSave.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd

    End Function

    Public Function ItemLotSplitDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemLotSplitDetSave"
            With .Parameters
                .Add("@ILSNum", SqlDbType.VarChar, 15).Value = aoDRV("ILSD_ILSNum")
                ' LineNum and PMLineNum are Int, while the two lot line numbers are SmallInt and
                ' so must stay within -32768 to 32767.
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("ILSD_LineNum")
                .Add("@LotNumOld", SqlDbType.VarChar, 15).Value = aoDRV("ILSD_LotNumOld")
                .Add("@LotLineNumOld", SqlDbType.SmallInt).Value = aoDRV("ILSD_LotLineNumOld")
                .Add("@LotNumNew", SqlDbType.VarChar, 15).Value = aoDRV("ILSD_LotNumNew")
                .Add("@LotLineNumNew", SqlDbType.SmallInt).Value = aoDRV("ILSD_LotLineNumNew")

                ' A DBNull PM number or PM line number in the row is sent as NULL.
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = aoDRV("ILSD_PMNum")
                .Add("@PMLineNum", SqlDbType.Int).Value = aoDRV("ILSD_PMLineNum")

                .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("ILSD_Qty")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd

    End Function

    Public Function ItemLotSplitMasterPost(ByVal asILSNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemLotSplitMasterPost"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@ILSNum", SqlDbType.VarChar, 15).Value = asILSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

                ' @LotNumNew is seeded with an empty string and read back after execution. It
                ' allows 20 characters, while the lot number parameters of the save commands allow
                ' 15, so a returned value of up to 20 characters is kept whole.
                .Add("@LotNumNew", SqlDbType.VarChar, 20).Value = ""
                .Item("@LotNumNew").Direction = ParameterDirection.InputOutput
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' Approval sends only the ILS number and the acting user, with no rowversion check from this
    ''' side.
    ''' </summary>
    Public Function ItemLotSplitMasterApprove(ByVal asILSNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemLotSplitMasterApprove"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@ILSNum", SqlDbType.VarChar, 15).Value = asILSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd

    End Function

    Public Function ItemLotSplitMasterVoid4Rollback(ByVal asILSNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemLotSplitMasterVoid4Rollback"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                ' The ILS number is sent under the parameter name @OrderNum, so that is the name
                ' the procedure receives it under, whatever the argument is called.
                .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asILSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' The search is scoped to the shared CompanyCode as well as the item and lot given.
    ''' </summary>
    Public Function SchInventLotDet4ILS(ByVal asItemNum As String, ByVal asLotNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SchInventLotDet4ILS"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = asLotNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' Takes only the ILS number; no company or language value is sent.
    ''' </summary>
    Public Function SchItemLotSplitDet4ILS(ByVal asILSNum As String) As SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SchItemLotSplitDet4ILS"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@ILSNum", SqlDbType.VarChar, 15).Value = asILSNum
            End With
        End With
        Return loCmd

    End Function
#End Region

#Region "Material Allocation"

    ''' <summary>
    ''' Returns Object. Parameters are added by name and value only, so each SqlDbType is inferred
    ''' from the .NET value: string arguments such as asPRQty go as NVarChar, as the note above
    ''' says, and row values take their column's type. The row must expose every MA_, PMM_, JOM_ and
    ''' PMD_ column read below.
    ''' </summary>
    Public Function MatAllo2PRAndReplace(ByVal aoDRV As DataRowView, ByVal asPurchaseTypeCode As String, _
                                         ByVal asPRQty As String, ByVal asUOMCode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MatAllo2PRAndReplace"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@MANum", aoDRV("MA_MANum"))
                ' @PRNum and @OrderDate are always NULL here. A DBNull value carries no type to
                ' infer, so these parameters keep the default NVarChar.
                .Add("@PRNum", DBNull.Value)
                .Add("@OrderDate", DBNull.Value)
                .Add("@PurchaseType", asPurchaseTypeCode)
                .Add("@PMNum", aoDRV("MA_PMNum"))
                .Add("@PMLineNum", aoDRV("MA_PMLineNum"))

                .Add("@PrintNum", aoDRV("PMM_PrintNum"))
                .Add("@SONum", aoDRV("JOM_SONum"))

                .Add("@ItemNum", aoDRV("MA_ItemNum"))
                .Add("@Qty", aoDRV("MA_Qty"))
                .Add("@DateOfUsage", aoDRV("PMD_DateOfUsage"))
                ' The employee code comes from Login.EmplCode and is separate from the UserID sent
                ' as @ActionBy.
                .Add("@EmplCode", Login.EmplCode)
                .Add("@UOMCode", asUOMCode)
                ' The quantity is sent as text, and the server converts it to the procedure's
                ' declared type, so it must be numeric text the server can read.
                .Add("@PRQty", asPRQty)
                .Add("@ActionBy", UserID)
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' Returns Object. This is the narrowest allocation builder: only MA_MANum is read from the
    ''' row, while item, UOM and allocation quantity come from the arguments.
    ''' </summary>
    Public Function MatAllo2Lot(ByVal aoDRV As DataRowView, ByVal asItemNum As String, _
                                ByVal asUOMCode As String, ByVal asAlloQty As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MatAllo2Lot"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@MANum", aoDRV("MA_MANum"))
                .Add("@ItemNum", asItemNum)
                .Add("@UOMCode", asUOMCode)
                .Add("@AlloQty", asAlloQty)
                .Add("@ActionBy", UserID)
            End With
        End With
        Return loCmd

    End Function

    Public Function MatAllo2LotAndPR(ByVal aoDRV As DataRowView, ByVal asPurchaseTypeCode As String, ByVal asItemNum As String, _
                                     ByVal asUOMCode As String, ByVal asPRQty As String, ByVal asAlloQty As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MatAllo2LotAndPR"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@MANum", aoDRV("MA_MANum"))
                .Add("@AlloQty", asAlloQty)

                .Add("@PRNum", DBNull.Value)
                .Add("@OrderDate", DBNull.Value)
                .Add("@PurchaseType", asPurchaseTypeCode)
                .Add("@PMNum", aoDRV("MA_PMNum"))
                .Add("@PMLineNum", aoDRV("MA_PMLineNum"))

                .Add("@PrintNum", aoDRV("PMM_PrintNum"))
                .Add("@SONum", aoDRV("JOM_SONum"))

                .Add("@ItemNum", asItemNum)
                .Add("@UOMCode", asUOMCode)
                .Add("@PRQty", asPRQty)

                .Add("@DateOfUsage", aoDRV("PMD_DateOfUsage"))
                .Add("@EmplCode", Login.EmplCode)
                .Add("@ActionBy", UserID)
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' Sends the caller's allocation quantity together with the row's own MA_Qty, with the item
    ''' taken from MA_ItemNum. Like MatAllo2Lot, it has no PR-related parameters.
    ''' </summary>
    Public Function MatAllo2LotAndReplace(ByVal aoDRV As DataRowView, ByVal asAlloQty As String, ByVal asUOMCode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MatAllo2LotAndReplace"

            'Note type parameter jika tidak diisi akan dianggap NVarChar
            With .Parameters
                .Add("@MANum", aoDRV("MA_MANum"))
                .Add("@AlloQty", asAlloQty)

                .Add("@ItemNum", aoDRV("MA_ItemNum"))
                .Add("@Qty", aoDRV("MA_Qty"))
                .Add("@UOMCode", asUOMCode)

                .Add("@ActionBy", UserID)
            End With
        End With
        Return loCmd

    End Function

#End Region

End Module
End Namespace
