' Builds ready-to-run SqlCommand objects for stored procedures that print and change the status of
' purchase orders, manage item master records, customer and supplier addresses, and list return
' reasons. Each function creates a new command, sets it to StoredProcedure with a CommandText
' equal to the function's own name, and attaches typed parameters. No connection, transaction or
' timeout is set, so the caller must attach a connection, execute the command and dispose of it.
' Save functions copy fields from a DataRowView column by column, while the list, get and delete
' functions take plain key strings. The signed-in user and language number are read from Login
' when the command is built, so a command built before a login change keeps the old values.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports Microsoft.Win32

Namespace Library
Partial Public Module SP

    '----------------------- START OF PURCHASE MODULE -----------------------
#Region "Purchase Order"

    ''' <summary>
    ''' Command for the "PRN_PO" procedure, keyed on a purchase order number. The result is returned
    ''' by assigning to the function name.
    ''' </summary>
    Public Function PRN_PO(ByVal asPONum As String) As SqlCommand

        '---- Define Query
        PRN_PO = New SqlCommand
        ' StoredProcedure makes ADO.NET call the procedure by name and bind parameters by name, so
        ' the order of the Add calls below does not affect the call.
        PRN_PO.CommandType = CommandType.StoredProcedure
        PRN_PO.CommandText = "PRN_PO"
        '---- Define Parameters
        With PRN_PO.Parameters
            ' The explicit size 15 limits what is sent. An order number longer than 15 characters
            ' reaches the procedure cut to its first 15 characters rather than raising an error
            ' here.
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
        End With

    End Function

    ''' <summary>
    ''' Same shape as PRN_PO and differs only in the procedure name, so it takes one order number of
    ''' up to 15 characters.
    ''' </summary>
    Public Function PRN_PO4PapOP(ByVal asPONum As String) As SqlCommand

        '---- Define Query
        PRN_PO4PapOP = New SqlCommand
        PRN_PO4PapOP.CommandType = CommandType.StoredProcedure
        PRN_PO4PapOP.CommandText = "PRN_PO4PapOP"
        '---- Define Parameters
        With PRN_PO4PapOP.Parameters
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
        End With

    End Function

    Public Function PRN_PO4PapGD(ByVal asPONum As String) As SqlCommand

        '---- Define Query
        PRN_PO4PapGD = New SqlCommand
        PRN_PO4PapGD.CommandType = CommandType.StoredProcedure
        PRN_PO4PapGD.CommandText = "PRN_PO4PapGD"
        '---- Define Parameters
        With PRN_PO4PapGD.Parameters
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
        End With

    End Function

    Public Function PRN_PM(ByVal asPMNum As String) As SqlCommand

        '---- Define Query
        PRN_PM = New SqlCommand
        PRN_PM.CommandType = CommandType.StoredProcedure
        PRN_PM.CommandText = "PRN_PM"
        '---- Define Parameters
        With PRN_PM.Parameters
            .Add("@PMNum", System.Data.SqlDbType.VarChar, 15).Value = asPMNum
        End With

    End Function

#End Region
    '------------------------ END OF PURCHASE MODULE ------------------------

    '------------------------ START OF SHARED MODULE ------------------------
#Region "Item Master"

    ''' <summary>
    ''' Lists item master records with no filter. The only input is the language number, so the
    ''' result can vary with who is signed in.
    ''' </summary>
    Public Function ItemMasterList() As SqlCommand

        '---- Define Query
        ItemMasterList = New SqlCommand
        ItemMasterList.CommandType = CommandType.StoredProcedure
        ItemMasterList.CommandText = "ItemMasterList"
        '---- Define Parameters
        With ItemMasterList.Parameters
            ' TinyInt holds 0 to 255, so Login.LangSeqNum must fall in that range or the value
            ' conversion fails when the command executes.
            .Add("@LangSeqNum", System.Data.SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

    End Function

    ''' <summary>
    ''' Deletes by item number and records who acted. The item number is capped at 20 characters,
    ''' unlike the 10-character codes used elsewhere.
    ''' </summary>
    Public Function ItemMasterDel(ByVal asItemNum As String) As SqlCommand
        '---- Define Query
        ItemMasterDel = New SqlCommand
        ItemMasterDel.CommandType = CommandType.StoredProcedure
        ItemMasterDel.CommandText = "ItemMasterDel"
        '---- Define Parameters
        With ItemMasterDel.Parameters
            .Add("@ItemNum", System.Data.SqlDbType.VarChar, 20).Value = asItemNum
            ' Read once here, so the user recorded is the one signed in when the command was
            ' built, not when it runs.
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Maps one edited item row onto the ItemMasterSave parameters. The row must expose every ITMM_
    ''' column named below, because a missing name makes the DataRowView indexer throw before any
    ''' command is returned.
    ''' </summary>
    Public Function ItemMasterSave(ByVal aoDRV As System.Data.DataRowView, _
                        ByVal asSaveMode As String) As SqlCommand

        '---- Define Query
        ItemMasterSave = New SqlCommand
        ItemMasterSave.CommandType = CommandType.StoredProcedure
        ItemMasterSave.CommandText = "ItemMasterSave"
        '---- Define Parameters
        With ItemMasterSave.Parameters
            ' Values are taken as Object straight from the row, so a DBNull in a column is sent as
            ' SQL NULL. No type conversion happens until the command runs.
            .Add("@ItemNum", System.Data.SqlDbType.VarChar, 20).Value = aoDRV("ITMM_ItemNum")
            .Add("@Name_1", System.Data.SqlDbType.NVarChar, 50).Value = aoDRV("ITMM_Name_1")
            .Add("@Name_2", System.Data.SqlDbType.NVarChar, 50).Value = aoDRV("ITMM_Name_2")
            .Add("@Name_3", System.Data.SqlDbType.NVarChar, 50).Value = aoDRV("ITMM_Name_3")
            .Add("@OtherName", System.Data.SqlDbType.NVarChar, 50).Value = aoDRV("ITMM_OtherName")
            .Add("@ItemTypeCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_ItemTypeCode")   'Foreign key
            ' The 9 sets only the parameter Size. Precision and scale are not set by this overload
            ' of Add.
            .Add("@DimLength", System.Data.SqlDbType.Decimal, 9).Value = aoDRV("ITMM_DimLength")
            .Add("@DimWidth", System.Data.SqlDbType.Decimal, 9).Value = aoDRV("ITMM_DimWidth")
            .Add("@DimHeight", System.Data.SqlDbType.Decimal, 9).Value = aoDRV("ITMM_DimHeight")
            .Add("@DimUOMCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_DimUOMCode")        'Foreign key
            .Add("@Weight", System.Data.SqlDbType.Decimal, 9).Value = aoDRV("ITMM_Weight")
            .Add("@WeightUOMCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_WeightUOMCode")  'Foreign key
            .Add("@Thickness", System.Data.SqlDbType.Decimal, 9).Value = aoDRV("ITMM_Thickness")
            .Add("@ThicknessUOMCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_ThicknessUOMCode")    'Foreign key
            .Add("@StockUOMCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_StockUOMCode")            'Foreign key
            .Add("@ModelNum", System.Data.SqlDbType.NVarChar, 50).Value = aoDRV("ITMM_ModelNum")
            .Add("@ItemBrandCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_ItemBrandCode")    'Foreign key
            .Add("@ItemOriginCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_ItemOriginCode")  'Foreign key
            .Add("@ItemColorCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_ItemColorCode")    'Foreign key
            .Add("@ItemACCode1", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_ItemACCode1")        'Foreign key
            .Add("@ItemACCode2", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_ItemACCode2")        'Foreign key
            .Add("@ItemACCode3", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("ITMM_ItemACCode3")        'Foreign key
            .Add("@MinStockQty", System.Data.SqlDbType.Decimal, 9).Value = aoDRV("ITMM_MinStockQty")
            .Add("@ReorderQty", System.Data.SqlDbType.Decimal, 9).Value = aoDRV("ITMM_ReorderQty")
            .Add("@MaxIssueQty", System.Data.SqlDbType.Decimal, 9).Value = aoDRV("ITMM_MaxIssueQty")
            ' SmallInt accepts -32768 to 32767, so a lead time outside that range fails when the
            ' command executes, not here.
            .Add("@LeadTime", System.Data.SqlDbType.SmallInt).Value = aoDRV("ITMM_LeadTime")
            .Add("@Remark", System.Data.SqlDbType.NVarChar, 200).Value = aoDRV("ITMM_Remark")
            ' A True or False value is sent as bit 1 or 0, and a DBNull column passes through as
            ' NULL.
            .Add("@IsSuspend", System.Data.SqlDbType.Bit).Value = aoDRV("ITMM_IsSuspend")
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
            ' The row version held in the row is passed under the name @ITMMRowVersion, not the
            ' @RowVersion used by the other save functions. The procedure's parameter must carry
            ' this exact name.
            .Add("@ITMMRowVersion", System.Data.SqlDbType.Timestamp).Value = aoDRV("ITMM_RowVersion")
            ' The save mode text is passed through unchecked. Which values are accepted is settled
            ' between the caller and the procedure.
            .Add("@SaveMode", System.Data.SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

    End Function

    ''' <summary>
    ''' Fetches one item by its number, with the same 20-character limit as the delete and save
    ''' commands.
    ''' </summary>
    Public Function ItemMasterGetOne(ByVal asItemNum As String) As SqlCommand
        '---- Define Query
        ItemMasterGetOne = New SqlCommand
        ItemMasterGetOne.CommandType = CommandType.StoredProcedure
        ItemMasterGetOne.CommandText = "ItemMasterGetOne"
        '---- Define Parameters
        With ItemMasterGetOne.Parameters
            .Add("@ItemNum", System.Data.SqlDbType.VarChar, 20).Value = asItemNum
        End With
    End Function

#End Region 'ITEM MASTER

#Region "Customer Address"

    ''' <summary>
    ''' Lists one customer's addresses for a combo. Besides the customer code it sends the language
    ''' number, which CustAddrList does not.
    ''' </summary>
    Public Function CustAddrListCombo(ByVal asCode As String) As SqlCommand
        '---- Define Query
        CustAddrListCombo = New SqlCommand
        CustAddrListCombo.CommandType = CommandType.StoredProcedure
        CustAddrListCombo.CommandText = "CustAddrListCombo"
        '---- Define Parameters
        With CustAddrListCombo.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            .Add("@LangSeqNum", System.Data.SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
    End Function

    ''' <summary>
    ''' Lists a customer's addresses with only the code as input. No language number is sent.
    ''' </summary>
    Public Function CustAddrList(ByVal asCode As String) As SqlCommand
        '---- Define Query
        CustAddrList = New SqlCommand
        CustAddrList.CommandType = CommandType.StoredProcedure
        CustAddrList.CommandText = "CustAddrList"
        '---- Define Parameters
        With CustAddrList.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
        End With
    End Function

    ''' <summary>
    ''' Deletes one address identified by the pair of customer code and address ID, and records the
    ''' acting user.
    ''' </summary>
    Public Function CustAddrDel(ByVal asCode As String, ByVal asAddrID As String) As SqlCommand
        '---- Define Query
        CustAddrDel = New SqlCommand
        CustAddrDel.CommandType = CommandType.StoredProcedure
        CustAddrDel.CommandText = "CustAddrDel"
        '---- Define Parameters
        With CustAddrDel.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            .Add("@AddrID", System.Data.SqlDbType.VarChar, 10).Value = asAddrID
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Declared without an As clause, so under Option Strict Off it returns Object holding the
    ''' SqlCommand. Callers receive an Object and must use late binding or a cast to work with it.
    ''' </summary>
    Public Function CustAddrSave(ByVal aoDRV As System.Data.DataRowView, _
                        ByVal asSaveMode As String)

        '---- Define Query
        CustAddrSave = New SqlCommand
        CustAddrSave.CommandType = CommandType.StoredProcedure
        CustAddrSave.CommandText = "CustAddrSave"
        '---- Define Parameters
        With CustAddrSave.Parameters
            ' The customer code comes from the row's CUAD_CustCode column, so the row itself must
            ' carry its owning customer.
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("CUAD_CustCode")
            ' Both the _Ori column and the current address ID column are sent, so the procedure
            ' receives two ID values for the one address row.
            .Add("@AddrIDOri", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("CUAD_AddrID_Ori")
            .Add("@AddrID", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("CUAD_AddrID")
            .Add("@AddrType", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("CUAD_AddrType")               'Foreign key
            .Add("@AddressLine1", System.Data.SqlDbType.NVarChar, 200).Value = aoDRV("CUAD_AddressLine1")
            .Add("@AddressLine2", System.Data.SqlDbType.NVarChar, 200).Value = aoDRV("CUAD_AddressLine2")
            .Add("@AddressLine3", System.Data.SqlDbType.NVarChar, 200).Value = aoDRV("CUAD_AddressLine3")
            .Add("@PostalCode", System.Data.SqlDbType.NVarChar, 10).Value = aoDRV("CUAD_PostalCode")
            .Add("@AreaCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("CUAD_AreaCode")                'Foreign Key
            .Add("@CountryCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("CUAD_CountryCode")          'Foreign Key
            .Add("@DistrictCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("CUAD_DistrictCode")        'Foreign Key
            ' Contact person is capped at 20 characters and phone number at 100. SuppAddrSave
            ' sends neither field.
            .Add("@ContactPerson", System.Data.SqlDbType.NVarChar, 20).Value = aoDRV("CUAD_ContactPerson")
            .Add("@PhoneNum", System.Data.SqlDbType.NVarChar, 100).Value = aoDRV("CUAD_PhoneNum")
            .Add("@IsSuspend", System.Data.SqlDbType.Bit).Value = aoDRV("CUAD_IsSuspend")
            ' Timestamp is a binary type, so this column must hold the byte value read with the
            ' row, or DBNull.
            .Add("@RowVersion", System.Data.SqlDbType.Timestamp).Value = aoDRV("CUAD_RowVersion")
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", System.Data.SqlDbType.NVarChar, 10).Value = asSaveMode
        End With
    End Function

    ''' <summary>
    ''' Fetches one customer address, where the address ID may be left empty.
    ''' </summary>
    Public Function CustAddrGetOne(ByVal asCode As String, ByVal asAddrID As String) As SqlCommand
        '---- Define Query
        CustAddrGetOne = New SqlCommand
        CustAddrGetOne.CommandType = CommandType.StoredProcedure
        CustAddrGetOne.CommandText = "CustAddrGetOne"
        '---- Define Parameters
        With CustAddrGetOne.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            ' An empty asAddrID becomes DBNull, so the procedure receives NULL. In Visual Basic,
            ' Nothing also compares equal to "" and takes the same path. IIf evaluates both
            ' branches and returns Object, which Value accepts.
            .Add("@AddrID", System.Data.SqlDbType.VarChar, 10).Value = IIf(asAddrID = "", DBNull.Value, asAddrID)
        End With
    End Function

#End Region 'Customer Address

#Region "Supplier Address"

    ''' <summary>
    ''' Supplier counterpart of CustAddrListCombo, with the same code and language inputs.
    ''' </summary>
    Public Function SuppAddrListCombo(ByVal asCode As String) As SqlCommand
        '---- Define Query
        SuppAddrListCombo = New SqlCommand
        SuppAddrListCombo.CommandType = CommandType.StoredProcedure
        SuppAddrListCombo.CommandText = "SuppAddrListCombo"
        '---- Define Parameters
        With SuppAddrListCombo.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            .Add("@LangSeqNum", System.Data.SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
    End Function

    ''' <summary>
    ''' Takes the same inputs as SuppAddrListCombo and differs only in the procedure it calls.
    ''' </summary>
    Public Function SuppAddrListCombo4PO(ByVal asCode As String) As SqlCommand
        '---- Define Query
        SuppAddrListCombo4PO = New SqlCommand
        SuppAddrListCombo4PO.CommandType = CommandType.StoredProcedure
        SuppAddrListCombo4PO.CommandText = "SuppAddrListCombo4PO"
        '---- Define Parameters
        With SuppAddrListCombo4PO.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            .Add("@LangSeqNum", System.Data.SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
    End Function

    ''' <summary>
    ''' Unlike CustAddrList, this supplier list also sends the language number.
    ''' </summary>
    Public Function SuppAddrList(ByVal asCode As String) As SqlCommand
        '---- Define Query
        SuppAddrList = New SqlCommand
        SuppAddrList.CommandType = CommandType.StoredProcedure
        SuppAddrList.CommandText = "SuppAddrList"
        '---- Define Parameters
        With SuppAddrList.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            .Add("@LangSeqNum", System.Data.SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
    End Function

    ''' <summary>
    ''' Deletes one supplier address by code and address ID, and records the acting user.
    ''' </summary>
    Public Function SuppAddrDel(ByVal asCode As String, ByVal asAddrID As String) As SqlCommand
        '---- Define Query
        SuppAddrDel = New SqlCommand
        SuppAddrDel.CommandType = CommandType.StoredProcedure
        SuppAddrDel.CommandText = "SuppAddrDel"
        '---- Define Parameters
        With SuppAddrDel.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            .Add("@AddrID", System.Data.SqlDbType.VarChar, 10).Value = asAddrID
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Like CustAddrSave, it has no As clause and so returns Object wrapping the command.
    ''' </summary>
    Public Function SuppAddrSave(ByVal aoDRV As System.Data.DataRowView, _
                        ByVal asSaveMode As String)

        '---- Define Query
        SuppAddrSave = New SqlCommand
        SuppAddrSave.CommandType = CommandType.StoredProcedure
        SuppAddrSave.CommandText = "SuppAddrSave"
        '---- Define Parameters
        With SuppAddrSave.Parameters
            ' Reads SUAD_ columns into the same parameter names CustAddrSave uses, without contact
            ' person and phone number.
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("SUAD_SuppCode")
            .Add("@AddrIDOri", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("SUAD_AddrID_Ori")
            .Add("@AddrID", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("SUAD_AddrID")
            .Add("@AddrType", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("SUAD_AddrType")               'Foreign key
            .Add("@AddressLine1", System.Data.SqlDbType.NVarChar, 200).Value = aoDRV("SUAD_AddressLine1")
            .Add("@AddressLine2", System.Data.SqlDbType.NVarChar, 200).Value = aoDRV("SUAD_AddressLine2")
            .Add("@AddressLine3", System.Data.SqlDbType.NVarChar, 200).Value = aoDRV("SUAD_AddressLine3")
            .Add("@PostalCode", System.Data.SqlDbType.NVarChar, 10).Value = aoDRV("SUAD_PostalCode")
            .Add("@AreaCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("SUAD_AreaCode")                'Foreign Key
            .Add("@CountryCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("SUAD_CountryCode")          'Foreign Key
            .Add("@DistrictCode", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("SUAD_DistrictCode")        'Foreign Key
            .Add("@IsSuspend", System.Data.SqlDbType.Bit).Value = aoDRV("SUAD_IsSuspend")
            .Add("@RowVersion", System.Data.SqlDbType.Timestamp).Value = aoDRV("SUAD_RowVersion")
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", System.Data.SqlDbType.NVarChar, 10).Value = asSaveMode
        End With
    End Function

    Public Function SuppAddrGetOne(ByVal asCode As String, ByVal asAddrID As String) As SqlCommand
        '---- Define Query
        SuppAddrGetOne = New SqlCommand
        SuppAddrGetOne.CommandType = CommandType.StoredProcedure
        SuppAddrGetOne.CommandText = "SuppAddrGetOne"
        '---- Define Parameters
        With SuppAddrGetOne.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            ' Same empty-to-NULL mapping as CustAddrGetOne: "" or Nothing sends NULL for @AddrID.
            .Add("@AddrID", System.Data.SqlDbType.VarChar, 10).Value = IIf(asAddrID = "", DBNull.Value, asAddrID)
        End With
    End Function

#End Region

#Region "Purchase Module -  Purchase Order (Purchase Request & Purchase Invoice)"

    ''' <summary>
    ''' Posts a purchase order. This function and the five after it differ only in procedure name,
    ''' and each sends the order number and the acting user.
    ''' </summary>
    Public Function POPost(ByVal asPONum As String) As SqlCommand

        '---- Define Query
        POPost = New SqlCommand
        POPost.CommandType = CommandType.StoredProcedure
        POPost.CommandText = "POPost"
        '---- Define Parameters
        With POPost.Parameters
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With

    End Function

    ''' <summary>
    ''' Whether an order in a given state may be approved is decided inside the procedure, not here.
    ''' </summary>
    Public Function POApprove(ByVal asPONum As String) As SqlCommand
        '---- Define Query
        POApprove = New SqlCommand
        POApprove.CommandType = CommandType.StoredProcedure
        POApprove.CommandText = "POApprove"
        '---- Define Parameters
        With POApprove.Parameters
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Reopen command with the same two parameters as POPost.
    ''' </summary>
    Public Function POReOpen(ByVal asPONum As String) As SqlCommand
        '---- Define Query
        POReOpen = New SqlCommand
        POReOpen.CommandType = CommandType.StoredProcedure
        POReOpen.CommandText = "POReOpen"
        '---- Define Parameters
        With POReOpen.Parameters
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Close command with the same order number and user parameters.
    ''' </summary>
    Public Function POClose(ByVal asPONum As String) As SqlCommand
        '---- Define Query
        POClose = New SqlCommand
        POClose.CommandType = CommandType.StoredProcedure
        POClose.CommandText = "POClose"
        '---- Define Parameters
        With POClose.Parameters
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Delete command for a whole order, identified by its number.
    ''' </summary>
    Public Function PODel(ByVal asPONum As String) As SqlCommand
        '---- Define Query
        PODel = New SqlCommand
        PODel.CommandType = CommandType.StoredProcedure
        PODel.CommandText = "PODel"
        '---- Define Parameters
        With PODel.Parameters
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Void command with the same parameters as PODel, so the two are told apart only by the
    ''' procedure name.
    ''' </summary>
    Public Function POVoid(ByVal asPONum As String) As SqlCommand
        '---- Define Query
        POVoid = New SqlCommand
        POVoid.CommandType = CommandType.StoredProcedure
        POVoid.CommandText = "POVoid"
        '---- Define Parameters
        With POVoid.Parameters
            .Add("@PONum", System.Data.SqlDbType.VarChar, 15).Value = asPONum
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

#End Region

#Region "Purchase Module  - Return To Supplier Reason"

    ''' <summary>
    ''' Has no parameters, so neither the language number nor the user is sent, and the command does
    ''' not vary with the login.
    ''' </summary>
    Public Function RetToVenReasonListCombo() As SqlCommand
        RetToVenReasonListCombo = New SqlCommand
        RetToVenReasonListCombo.CommandType = CommandType.StoredProcedure
        RetToVenReasonListCombo.CommandText = "RetToVenReasonListCombo"
    End Function

    ''' <summary>
    ''' Full list variant, also built without parameters.
    ''' </summary>
    Public Function RetToVenReasonList() As SqlCommand
        RetToVenReasonList = New SqlCommand
        RetToVenReasonList.CommandType = CommandType.StoredProcedure
        RetToVenReasonList.CommandText = "RetToVenReasonList"
    End Function

    ''' <summary>
    ''' Deletes a reason by code and records the acting user.
    ''' </summary>
    Public Function RetToVenReasonDel(ByVal asCode As String) As SqlCommand
        '---- Define Query
        RetToVenReasonDel = New SqlCommand
        RetToVenReasonDel.CommandType = CommandType.StoredProcedure
        RetToVenReasonDel.CommandText = "RetToVenReasonDel"
        '---- Define Parameters
        With RetToVenReasonDel.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Has no As clause, so it returns Object. It reads the unprefixed columns Code, Desc_1 to
    ''' Desc_3, IsSuspend and RowVersion, so the bound row must use exactly these names.
    ''' </summary>
    Public Function RetToVenReasonSave(ByVal aoDRV As System.Data.DataRowView, _
                    ByVal asSaveMode As String)

        '---- Define Query
        RetToVenReasonSave = New SqlCommand
        RetToVenReasonSave.CommandType = CommandType.StoredProcedure
        RetToVenReasonSave.CommandText = "RetToVenReasonSave"
        '---- Define Parameters
        With RetToVenReasonSave.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = aoDRV("Code")
            ' Column Desc_1 feeds @Desc1, with the underscore dropped in the parameter name. Each
            ' description is capped at 50 characters.
            .Add("@Desc1", System.Data.SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", System.Data.SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", System.Data.SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", System.Data.SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", System.Data.SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", System.Data.SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", System.Data.SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

    End Function

    ''' <summary>
    ''' Fetches one reason by its code.
    ''' </summary>
    Public Function RetToVenReasonGetOne(ByVal asCode As String) As SqlCommand
        '---- Define Query
        RetToVenReasonGetOne = New SqlCommand
        RetToVenReasonGetOne.CommandType = CommandType.StoredProcedure
        RetToVenReasonGetOne.CommandText = "RetToVenReasonGetOne"
        '---- Define Parameters
        With RetToVenReasonGetOne.Parameters
            .Add("@Code", System.Data.SqlDbType.VarChar, 10).Value = asCode
        End With
    End Function

#End Region

#Region "Inventory Module  - Return To Warehouse Reason"

    ''' <summary>
    ''' Combo list of warehouse return reasons, built without parameters. Only the two list commands
    ''' are built for this reason type.
    ''' </summary>
    Public Function RetToWHReasonListCombo() As SqlCommand
        RetToWHReasonListCombo = New SqlCommand
        RetToWHReasonListCombo.CommandType = CommandType.StoredProcedure
        RetToWHReasonListCombo.CommandText = "RetToWHReasonListCombo"
    End Function

    ''' <summary>
    ''' Full list variant, also built without parameters.
    ''' </summary>
    Public Function RetToWHReasonList() As SqlCommand
        RetToWHReasonList = New SqlCommand
        RetToWHReasonList.CommandType = CommandType.StoredProcedure
        RetToWHReasonList.CommandText = "RetToWHReasonList"
    End Function

#End Region

End Module
End Namespace
