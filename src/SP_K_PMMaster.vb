' Builds the stored-procedure commands behind customer item allocation on PM detail lines: listing
' candidate lines, loading one line, searching lots, saving the line, reading and saving its lot
' allocations, voiding, and a reference check by PM number. Lines are keyed by PM number plus line
' number, and that key passes from the list and get-one calls into the lot, save and void calls.
' Company code, user and language come from the shared Login state, read when each command is
' built. Several commands carry InputOutput parameters, so the caller must execute the command and
' then read those values back.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region "Cust Item Alloc"
    ''' <summary>
    ''' Takes only the PM number; what is checked is decided inside the procedure.
    ''' </summary>
    Function PMMasterPostCheckRefPMDet(ByVal asPMNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMMasterPostCheckRefPMDet"

            With .Parameters
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            End With
        End With
        Return (loCmd)
    End Function
    ''' <summary>
    ''' Lists PM detail lines for allocation in the current company, filtered by status, allocated
    ''' flag, print number and item. None of the string filters is converted to DBNull, so Nothing
    ''' is passed as is.
    ''' </summary>
    Function PMDetList4CustItemAlloc(ByVal asStatusCode As String, _
                              ByVal abIsAllocated As Boolean, _
                              ByVal asPrintNum As String, _
                              ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMDetList4CustItemAlloc"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' The Boolean maps straight to the bit parameter, so the caller always picks one
                ' side; there is no both-values option here.
                .Add("@IsAllocated", SqlDbType.Bit).Value = abIsAllocated
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return (loCmd)
    End Function

    ''' <summary>
    ''' Loads one detail line by its composite key of PM number and line number, in the current
    ''' language.
    ''' </summary>
    Function PMDetGetOne4CustItemAlloc(ByVal asPMNum As String, _
                                    ByVal aiLineNum As Int32) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMDetGetOne4CustItemAlloc"

            With .Parameters
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return (loCmd)
    End Function
    ''' <summary>
    ''' Searches lots of an item for a customer within the current company.
    ''' </summary>
    Function CustItemSearchLot4PMDet(ByVal asCustCode As String, _
                                     ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchLot4PMDet"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' Nothing becomes an empty string here, not DBNull as in the lot builders, so the
                ' procedure always receives a customer value.
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asCustCode), "", asCustCode)
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return (loCmd)
    End Function

    ''' <summary>
    ''' Reads every value from a DataRowView, so the view must expose all the PMD_ columns named
    ''' below plus PMM_PrintNum from the master. A missing column throws while the command is being
    ''' built, before anything reaches the database. Values, DBNull included, go through unchanged.
    ''' </summary>
    Function PMDetSave4CustItemAlloc(ByVal aoDRV As DataRowView, _
                                  ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMDetSave4CustItemAlloc"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("PMM_PrintNum")
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = aoDRV("PMD_PMNum")
                ' InputOutput lets the procedure hand back the PM number it used; read it from
                ' this parameter after execution.
                .Item("@PMNum").Direction = ParameterDirection.InputOutput
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PMD_LineNum")
                ' Same for the line number, so together with @PMNum the caller can learn the key
                ' of the saved line.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_RoutingTypeCode")
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_MatTypeCode")
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_BookPartCode")
                .Add("@IsFixItem", SqlDbType.Bit).Value = aoDRV("PMD_IsFixItem")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("PMD_ItemNum")
                .Add("@ItemQty", SqlDbType.Decimal, 9).Value = aoDRV("PMD_ItemQty")
                .Add("@ItemUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_ItemUOMCode")
                .Add("@ItemNumActual", SqlDbType.VarChar, 20).Value = aoDRV("PMD_ItemNumActual")
                .Add("@ItemQtyActual", SqlDbType.Decimal, 9).Value = aoDRV("PMD_ItemQtyActual")
                .Add("@ItemUOMCodeActual", SqlDbType.VarChar, 10).Value = aoDRV("PMD_ItemUOMCodeActual")
                .Add("@ItemSpec", SqlDbType.NVarChar, 100).Value = aoDRV("PMD_ItemSpec")
                'New
                .Add("@RefType", SqlDbType.TinyInt).Value = aoDRV("PMD_RefType")
                .Add("@RefPMNum", SqlDbType.VarChar, 15).Value = aoDRV("PMD_RefPMNum")
                .Add("@RefPMDLineNum", SqlDbType.Int).Value = aoDRV("PMD_RefPMDLineNum")
                'New
                .Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_PapTypeCode")
                .Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("PMD_DimHeight")
                .Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("PMD_DimWidth")
                .Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_DimUOMCode")
                .Add("@Weight", SqlDbType.Decimal, 9).Value = aoDRV("PMD_Weight")
                .Add("@WeightUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_WeightUOMCode")
                .Add("@Thickness", SqlDbType.Decimal, 9).Value = aoDRV("PMD_Thickness")
                .Add("@ThicknessUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_ThicknessUOMCode")
                .Add("@PapBrand", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_PapBrand")
                .Add("@PapOriginCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_PapOriginCode")
                .Add("@PapGrainCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_PapGrainCode")
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_ItemTypeCode")
                .Add("@ItemName", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_ItemName")
                .Add("@ModelNum", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_ModelNum")
                .Add("@ItemBrand", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_ItemBrand")
                .Add("@DateOfUsage", SqlDbType.DateTime).Value = aoDRV("PMD_DateOfUsage")
                .Add("@IsPrepared", SqlDbType.Bit).Value = aoDRV("PMD_IsPrepared")
                .Add("@CanIssue", SqlDbType.Bit).Value = aoDRV("PMD_CanIssue")
                .Add("@IsAdditional", SqlDbType.Bit).Value = aoDRV("PMD_IsAdditional")
                .Add("@IsIndent", SqlDbType.Bit).Value = aoDRV("PMD_IsIndent")
                .Add("@RefUnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("PMD_RefUnitPrice")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("PMD_Remark")
                ' The row's stored version is sent with the save, so it must be the value read
                ' along with the row.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PMD_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Char is fixed length, so a shorter save mode arrives padded with spaces to 10
                ' characters.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return (loCmd)
    End Function

    '6 Mei 2019
    Function CustItemAlloLotGetAll(ByVal asPMNum As String, _
                                  ByVal aiLineNum As Int32) As SqlCommand
        ' Gets the lot allocations for one detail line, keyed by PM number and line number in the
        ' current company.
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemAlloLotGetAll"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return (loCmd)
    End Function

    Function CustItemAlloLotSave(ByVal asPMNum As String, _
                             ByVal aiPMLineNum As Int32, _
                             ByVal asItemNum As String, _
                             ByVal asLotNum As String, _
                             ByVal adAlloQty As Decimal, _
                             ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemAlloLotSave"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                .Add("@PMLineNum", SqlDbType.Int).Value = aiPMLineNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = asLotNum
                .Add("@AlloQty", SqlDbType.Decimal, 9).Value = adAlloQty
                ' Unlike the detail save, the save mode here is NVarChar, so it is not padded.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return (loCmd)
    End Function
    ''' <summary>
    ''' Voids against a detail line and reports back through three output texts. The line-number
    ''' argument is an Int32 despite its prefix, and the void type arrives as a string.
    ''' </summary>
    Function PMMasterVoid4CustItemAlloc(ByVal asPMNum As String, _
                                     ByVal asPMLineNum As Int32, _
                                     ByVal asItemNum As String, _
                                     ByVal asVoidType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMMasterVoid4CustItemAlloc"

            With .Parameters
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                .Add("@PMLineNum", SqlDbType.Int).Value = asPMLineNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                ' The string is converted to a tiny integer only when the command runs. A value
                ' that is not a number from 0 to 255 fails at that point, not here.
                .Add("@VoidType", SqlDbType.TinyInt).Value = asVoidType
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Starts empty. After execution the caller reads this for the procedure's error
                ' text, which the 50-character size caps.
                .Add("@ReturnErr", SqlDbType.NVarChar, 50).Value = ""
                .Item("@ReturnErr").Direction = ParameterDirection.InputOutput

                ' Also read after execution, with room for up to 1000 characters; @ReturnSub2
                ' below works the same way.
                .Add("@ReturnSub1", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@ReturnSub1").Direction = ParameterDirection.InputOutput

                .Add("@ReturnSub2", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@ReturnSub2").Direction = ParameterDirection.InputOutput
            End With
        End With
        Return (loCmd)
    End Function

#End Region

End Module

End Namespace
