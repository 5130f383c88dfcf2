' Builds ADO.NET SqlCommand objects for the stored procedures behind pack instructions. These
' cover pack master searches and lookups, print queries, route and car-route links for a pack
' number, and box and carton pricing records. Each function creates a new command, marks it as a
' stored procedure call, adds typed parameters and returns it without a connection or transaction
' and without running it, so the caller must attach a connection and execute it. Functions that
' read the module-level CompanyCode, LangSeqNum or EmplCode copy their values when called, so
' these must be set first. A later change to them does not reach a command already built.
Namespace Library
Partial Public Module SP_Tmp02
#Region " Pack"

#Region "Pack Instruction"
    ''' <summary>
    ''' Returns the search command for the pack master list. The thirteen arguments map one to one
    ''' onto named parameters, and CompanyCode and LangSeqNum are added from module state. Since
    ''' parameters are bound by name, the order of the Add calls does not have to match the
    ''' procedure's declaration.
    ''' </summary>
    Function PackMasterList(ByVal asStatusCode As String, ByVal asPKNum As String, ByVal asPrintNum As String, ByVal asCustCode As String, ByVal asCustName As String, ByVal asBanch1 As String, ByVal AsBanch2 As String, ByVal asSaleCode As String, ByVal deliDate As Date, ByVal deliDateTo As Date, ByVal Keyword As String, ByVal PrintNameChi As String, ByVal PrintNameEng As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        loCmm.CommandType = CommandType.StoredProcedure
        loCmm.CommandText = "PackMasterList"
        With loCmm.Parameters
            .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            ' The company filter comes from module state rather than from an argument, so a caller
            ' cannot search another company's packs through this function.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@PrintNum", SqlDbType.VarChar, 10).Value = asPrintNum
            .Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
            .Add("@CustName", SqlDbType.VarChar, 10).Value = asCustName
            .Add("@banch1", SqlDbType.VarChar, 10).Value = asBanch1
            .Add("@banch2", SqlDbType.VarChar, 10).Value = AsBanch2
            ' Both ends of the delivery date range are always sent as DateTime. Date is a value
            ' type, so a caller cannot leave them empty. Any "no date limit" meaning has to be
            ' expressed by the values chosen.
            .Add("@deliDate", SqlDbType.DateTime).Value = deliDate
            .Add("@deliDateTo", SqlDbType.DateTime).Value = deliDateTo
            .Add("@salecode", SqlDbType.VarChar, 10).Value = asSaleCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            ' Keyword and the two print names are NVarChar, unlike the VarChar code fields, so
            ' non-ASCII text such as Chinese print names reaches the procedure intact. Input
            ' longer than 100 characters is cut to 100 by the declared size.
            .Add("@Keyword", SqlDbType.NVarChar, 100).Value = Keyword
            .Add("@PrintNameChi", SqlDbType.NVarChar, 100).Value = PrintNameChi
            .Add("@PrintNameEng", SqlDbType.NVarChar, 100).Value = PrintNameEng

        End With
        ' The caller owns the returned command. It must assign a connection and dispose of the
        ' command when finished.
        Return loCmm
    End Function

    ''' <summary>
    ''' Builds the print query for the job orders attached to one pack number. The query runs in the
    ''' current language given by LangSeqNum.
    ''' </summary>
    Function Prn_PackingJOMaster(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        loCmm.CommandType = CommandType.StoredProcedure
        loCmm.CommandText = "Prn_PackingJOMaster"
        With loCmm.Parameters
            .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Builds the job order search used when picking orders for a pack. Each Boolean becomes a Bit
    ''' parameter, so True is sent as 1 and False as 0. The procedure receives all six status flags
    ''' together with the customer code.
    ''' </summary>
    Function JOMasterSearch4Pack(ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsClose As Boolean, ByVal abIsAmend As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean, ByVal asCustCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterSearch4Pack"
            With .Parameters
                .Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
                .Add("@IsPost", SqlDbType.Bit).Value = abIsPost
                .Add("@IsClose", SqlDbType.Bit).Value = abIsClose
                .Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
                .Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
                .Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                ' No size is given for this NVarChar parameter, so SqlClient takes the length from
                ' the value itself. For example, a 6-character code is sent as a 6-character
                ' string.
                .Add("@CustCode", SqlDbType.NVarChar).Value = asCustCode
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Builds the combo-list query for boards. It sends no parameters at all; the empty parameter
    ''' block adds nothing.
    ''' </summary>
    Public Function BoardListCombo() As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BoardListCombo"
            With .Parameters
            End With
        End With
        Return loCmm
    End Function

#Region "Box and Carton delopu"
    ''' <summary>
    ''' Builds the insert or update command for a box or carton price record. Each value is read
    ''' from the same-named column of the bound row view, and aoSaveMode tells the procedure which
    ''' kind of save this is. A DBNull column value is sent as SQL NULL.
    ''' </summary>
    Public Function CartonAndBox4FinancingSave(ByVal aoDRV As DataRowView, ByVal aoSaveMode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonAndBox4FinancingSave"
            With .Parameters
                .Add("@CABF_Code", SqlDbType.VarChar, 10).Value = aoDRV("CABF_Code")
                ' CABF_Code is both sent and returned. After the command has run, the caller reads
                ' Parameters("@CABF_Code").Value to get the code the procedure left there, for
                ' example a newly assigned code on an insert.
                .Item("@CABF_Code").Direction = ParameterDirection.InputOutput
                .Add("@CABF_Type", SqlDbType.NVarChar, 16).Value = aoDRV("CABF_Type")
                .Add("@CABF_Price", SqlDbType.Decimal).Value = aoDRV("CABF_Price")
                .Add("@CABF_SuppCode", SqlDbType.NVarChar, 30).Value = aoDRV("CABF_SuppCode")
                .Add("@CABF_SuppName", SqlDbType.NVarChar, 100).Value = aoDRV("CABF_SuppName")
                ' The operator is taken from the module-level EmplCode, not from the row, so the
                ' record is stamped with the current user.
                .Add("@Operationer", SqlDbType.NVarChar, 20).Value = EmplCode
                .Add("@CABF_IsUse", SqlDbType.Bit).Value = aoDRV("CABF_IsUse")
                .Add("@CABF_BoxType", SqlDbType.VarChar, 30).Value = aoDRV("CABF_BoxType")
                .Add("@CABF_CartonCO", SqlDbType.NVarChar, 50).Value = aoDRV("CABF_CartonCO")
                .Add("@CABF_Lenth", SqlDbType.Decimal).Value = aoDRV("CABF_Lenth")
                .Add("@CABF_Width", SqlDbType.Decimal).Value = aoDRV("CABF_Width")
                .Add("@CABF_High", SqlDbType.Decimal).Value = aoDRV("CABF_High")
                .Add("@CAB_UnitCode", SqlDbType.NVarChar, 12).Value = aoDRV("CAB_UnitCode")
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = aoSaveMode
                .Add("@CAB_BoxOrCardType", SqlDbType.NVarChar, 30).Value = aoDRV("CAB_BoxOrCardType")
            End With
        End With
        Return loCmm
    End Function
    ''' <summary>
    ''' Fetches a single box or carton price record by its code. The code is limited to 10
    ''' characters, matching the key used by the save and delete commands.
    ''' </summary>
    Public Function CartonAndBox4FinancingGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonAndBox4FinancingGetOne"
            With .Parameters
                .Add("@CABF_Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmm
    End Function
    ''' <summary>
    ''' Builds the save command for one line of a box or card purchase. The line is identified by
    ''' purchase number plus line number, and the other fields come from the same-named columns of
    ''' aoDRV.
    ''' </summary>
    Public Function MntSDIPackingBNoxCardList_PoupSave(ByVal aoDRV As DataRowView, ByVal SaveMode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MntSDIPackingBNoxCardList_PoupSave"
            With .Parameters
                .Add("@CAB_PurNo", SqlDbType.VarChar, 10).Value = aoDRV("CAB_PurNo")
                .Add("@CAB_LineNum", SqlDbType.Int).Value = aoDRV("CAB_LineNum")
                ' The line number is InputOutput, so after execution the caller can read back the
                ' line number the procedure settled on. This matters for a new line, whose number
                ' may not be known before saving.
                .Item("@CAB_LineNum").Direction = ParameterDirection.InputOutput
                .Add("@CAB_PrintNo", SqlDbType.VarChar, 10).Value = aoDRV("CAB_PrintNo")
                .Add("@CAB_Supper", SqlDbType.VarChar, 30).Value = aoDRV("CAB_Supper")
                .Add("@CAB_PruType", SqlDbType.NVarChar, 20).Value = aoDRV("CAB_PruType")
                .Add("@CAB_CartonType", SqlDbType.NVarChar, 50).Value = aoDRV("CAB_CartonType")
                .Add("@CAB_PruCount", SqlDbType.Int).Value = aoDRV("CAB_PruCount")
                .Add("@CAB_Lenth", SqlDbType.Decimal).Value = aoDRV("CAB_Lenth")
                .Add("@CAB_Width", SqlDbType.Decimal).Value = aoDRV("CAB_Width")
                .Add("@CAB_High", SqlDbType.Decimal).Value = aoDRV("CAB_High")
                .Add("@CAB_PalTypeOfBoard", SqlDbType.NVarChar, 50).Value = aoDRV("CAB_PalTypeOfBoard")
                .Add("@CAB_CO", SqlDbType.NVarChar, 50).Value = aoDRV("CAB_CO")
                .Add("@CAB_Hole", SqlDbType.NVarChar, 50).Value = aoDRV("CAB_Hole")
                .Add("@CAB_PaperQuality", SqlDbType.NVarChar, 50).Value = aoDRV("CAB_PaperQuality")
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = SaveMode
            End With
        End With
        Return loCmm
    End Function
    Public Function CalculateBoxAndCarton4Price(ByVal SupperCode As String, ByVal PurCount As Int32, ByVal PurType As String, ByVal Lenth As Decimal, ByVal Width As Decimal, ByVal High As Decimal, ByVal Hole As String, ByVal PaperQuality As String, ByVal CO As String, ByVal Board As String, ByVal Price As Decimal) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CalculateBoxAndCarton4Price"
            With .Parameters
                .Add("@SupperCode", SqlDbType.VarChar, 30).Value = SupperCode
                .Add("@PruType", SqlDbType.NVarChar, 20).Value = PurType
                .Add("@PruCount", SqlDbType.Int).Value = PurCount
                .Add("@Lenth", SqlDbType.Decimal).Value = Lenth
                .Add("@Width", SqlDbType.Decimal).Value = Width
                .Add("@High", SqlDbType.Decimal).Value = High
                .Add("@PalTypeOfBoard", SqlDbType.NVarChar, 50).Value = Board
                .Add("@CO", SqlDbType.NVarChar, 50).Value = CO
                .Add("@Hole", SqlDbType.NVarChar, 50).Value = Hole
                .Add("@Price", SqlDbType.Decimal).Value = Price
                ' Price goes in as the starting value and is read back from
                ' Parameters("@Price").Value after execution. For example, a caller passing 0
                ' should read the parameter afterwards instead of reusing its own variable, which
                ' is not updated.
                .Item("@Price").Direction = ParameterDirection.InputOutput
                .Add("@PaperQuality", SqlDbType.NVarChar, 50).Value = PaperQuality

            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Fetches one purchase line by the pair of purchase number and line number, the same pair that
    ''' the save command uses as its key.
    ''' </summary>
    Public Function MntSDIPackingBNoxCardList_PoupGetOne(ByVal asCode As String, ByVal asLineMum As Int32) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MntSDIPackingBNoxCardList_PoupGetOne"
            With .Parameters
                .Add("@CAB_PurNo", SqlDbType.VarChar, 10).Value = asCode
                .Add("@CAB_LineNum", SqlDbType.Int).Value = asLineMum
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Lists every line under one purchase number. It takes only the 10-character purchase number
    ''' and no language parameter.
    ''' </summary>
    Public Function MntSDIPackingBNoxCardList_PoupList(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MntSDIPackingBNoxCardList_PoupList"
            With .Parameters
                .Add("@CAB_PurNo", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmm
    End Function
    ''' <summary>
    ''' Builds the delete command for one box or carton price record, identified by its code.
    ''' </summary>
    Public Function CartonAndBox4FinancingDelete(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonAndBox4FinancingDelete"
            With .Parameters
                .Add("@CABF_Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmm
    End Function
    ''' <summary>
    ''' Lists all box and carton price records in the current language. The size of 0 given for the
    ''' TinyInt parameter has no effect, because fixed-length types ignore Size.
    ''' </summary>
    Public Function CartonAndBox4FinancingList() As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonAndBox4FinancingList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With
        Return loCmm
    End Function
    ''' <summary>
    ''' Searches price records by type and supplier name in the current language. Both text
    ''' arguments are NVarChar and are cut to 16 and 100 characters respectively if longer.
    ''' </summary>
    Public Function CartonAndBox4FinancingSeacher(ByVal asType As String, ByVal asSupperName As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonAndBox4FinancingSeacher"
            With .Parameters
                .Add("@CABF_Type", SqlDbType.NVarChar, 16).Value = asType
                .Add("@CABF_SuppName", SqlDbType.NVarChar, 100).Value = asSupperName
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With
        Return loCmm
    End Function
#End Region

    ''' <summary>
    ''' Fetches one pack master by pack number in the current language. The aoRowVersion argument is
    ''' accepted but is not passed to the procedure.
    ''' </summary>
    Function PackMasterGetOne(ByVal asPKNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterGetOne"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Fetches the pack master for printing. Only the pack number is sent; there is no language
    ''' parameter and no row version.
    ''' </summary>
    Function PrnPackMasterGetOne(ByVal asPKNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrnPackMasterGetOne"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Fetches one subsidiary record of a pack, identified by pack number, print number and two
    ''' line values.
    ''' </summary>
    Function PackMasterOtherGetOne(ByVal asPKNum As String, ByVal asPrintNum As String, ByVal asLineNum As String, ByVal asLine As Int32) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterOtherGetOne"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
                ' The line number arrives as a String but is bound as Int. The text is converted
                ' when the command executes, so "3" becomes 3, while text that is not a whole
                ' number fails at execution time rather than here.
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
                .Add("@Line", SqlDbType.Int).Value = asLine
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Fetches the print copy of a pack's other records, selected by pack number alone.
    ''' </summary>
    Function PrnPackMasterOtherGetOne(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrnPackMasterOtherGetOne"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum

            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Lists a pack's extra detail lines for printing, selected by pack number.
    ''' </summary>
    Function PrnPackExtraDetlist(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrnPackExtraDetlist"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum

            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Fetches one extra detail line. It is identified by pack number, line number and the job
    ''' order line PKJOM_Line.
    ''' </summary>
    Function GetPackExtraDetOne(ByVal asPKNum As String, ByVal asLineNum As String, ByVal PKJOM_Line As Int32) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetPackExtraDetOne"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                ' As in PackMasterOtherGetOne, the String line number is converted to Int only
                ' when the command executes.
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
                .Add("@PKJOM_Line", SqlDbType.Int).Value = PKJOM_Line

            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Lists the car routes linked to a pack, in the current language.
    ''' </summary>
    Function PackMasterCarRoutList(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterCarRoutList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
                ' The pack number is declared here as 22 characters, while most other commands use
                ' 30. A pack number longer than 22 characters would be cut before it is sent in
                ' this list.
                .Add("@PKNum", SqlDbType.VarChar, 22).Value = asPKNum
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Links one car route code to a pack. It pairs with PackMasterCarRoutDel, which takes the same
    ''' two keys.
    ''' </summary>
    Function PackMasterCarRoutSave(ByVal asPKNum As String, ByVal asCarRoutCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterCarRoutSave"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@CarRoutCode", SqlDbType.VarChar, 10).Value = asCarRoutCode
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Removes the link between a pack and one car route code. The keys match those of
    ''' PackMasterCarRoutSave.
    ''' </summary>
    Function PackMasterCarRoutDel(ByVal asPKNum As String, ByVal asCarRoutCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterCarRoutDel"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@CarRoutCode", SqlDbType.VarChar, 10).Value = asCarRoutCode
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Lists the sub records for a print number in the current language. The print number is sent
    ''' as VarChar(22).
    ''' </summary>
    Function PKMasterSubPrintNumGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PKMasterSubPrintNumGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Lists the other records for a print number in the current language. Its parameters are the
    ''' same as PKMasterSubPrintNumGetAll; only the procedure differs.
    ''' </summary>
    Function PKMasterOtherPrintNumGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PKMasterOtherPrintNumGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Builds the address import query for a customer. The customer code is the only input.
    ''' </summary>
    Function SIAddrImport(ByVal asCustCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIAddrImport"
            With .Parameters
                ' This customer code allows 22 characters, while PackMasterList caps customer
                ' codes at 10.
                .Add("@CustCode", SqlDbType.VarChar, 22).Value = asCustCode
            End With
        End With
        Return loCmm
    End Function

    Function GetPackMasterRoutListDesc(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetPackMasterRoutListDesc"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                ' The output text starts as an empty string and is read back after execution. The
                ' declared size of 1000 also caps what can be returned, so any longer description
                ' is cut at 1000 characters.
                .Add("@RoutDescList", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@RoutDescList").Direction = ParameterDirection.InputOutput
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With
        Return loCmm
    End Function

    Function GetPackMasterCarRoutListDesc(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetPackMasterCarRoutListDesc"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@CarRoutDescList", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@CarRoutDescList").Direction = ParameterDirection.InputOutput
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Lists the routes linked to a pack, in the current language. As in the car-route list, the
    ''' pack number is sent as VarChar(22).
    ''' </summary>
    Function PackMasterRoutList(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterRoutList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
                .Add("@PKNum", SqlDbType.VarChar, 22).Value = asPKNum
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Links one route code to a pack. It uses the same keys as PackMasterRoutDel.
    ''' </summary>
    Function PackMasterRoutSave(ByVal asPKNum As String, ByVal asRoutCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterRoutSave"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@RoutCode", SqlDbType.VarChar, 10).Value = asRoutCode
            End With
        End With
        Return loCmm
    End Function

    ''' <summary>
    ''' Removes the link between a pack and one route code. This is the reverse of
    ''' PackMasterRoutSave.
    ''' </summary>
    Function PackMasterRoutDel(ByVal asPKNum As String, ByVal asRoutCode As String) As SqlClient.SqlCommand
        Dim loCmm As New SqlClient.SqlCommand
        With loCmm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterRoutDel"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@RoutCode", SqlDbType.VarChar, 10).Value = asRoutCode
            End With
        End With
        Return loCmm
    End Function

#End Region

#End Region

End Module
End Namespace
