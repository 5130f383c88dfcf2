' Builds ready-to-run SqlCommand objects for the stored procedures that read, save and delete
' sales-order book lines and their book parts, plus lookups of amendment versions and an
' extra-cost delete. Each function only creates the command, marks it as a stored procedure, names
' it and fills typed parameters; none opens a connection or executes, so the caller must attach a
' connection (and any transaction) and run it. Rows are addressed by a key chain of order number,
' order line number and book line number, extended by part code and part number for book parts.
' The save builders copy values straight out of a DataRowView by column name. User ID and language
' sequence are read from Library.Login at the moment each command is built, not when it runs.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.Mail
Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Maps one book-line row, whose columns carry the SODB_ prefix, onto the parameters of
    ''' SODetBookSave, with the caller's save mode passed through unchanged. Every column named
    ''' below must exist in the row's table, or building the command fails before anything reaches
    ''' the database.
    ''' </summary>
    Public Function SODetBookSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        ' The command is returned without a connection, so the caller must set one before
        ' executing it.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookSave"
            ' The parameter collection is kept in a local so that each Add below can set its value
            ' in the same statement.
            loParam = .Parameters
            ' Row values go in as Objects; a DBNull in the row is sent as SQL NULL, so empty
            ' dates, quantities and prices need no special handling here.
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = aoDRV("SODB_SOOrderNum")
            loParam.Add("@LineNum", SqlDbType.Int).Value = aoDRV("SODB_SODLineNum")
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aoDRV("SODB_LineNum")
            ' The only output-capable parameter in this module: the procedure can write a value
            ' back into @BookLineNum, which the caller reads from the command's Parameters after
            ' execution and not from the row.
            loParam("@BookLineNum").Direction = Data.ParameterDirection.InputOutput
            loParam.Add("@BookTitle", SqlDbType.NVarChar, 200).Value = aoDRV("SODB_BookTitle")
            loParam.Add("@Version", SqlDbType.NVarChar, 20).Value = aoDRV("SODB_Version")
            ' For Decimal the third argument is the parameter Size, not precision or scale, so
            ' precision and scale are left for SqlClient to take from the value.
            loParam.Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("SODB_DimHeight")
            loParam.Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("SODB_DimWidth")
            loParam.Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("SODB_UOMCode")
            loParam.Add("@LPI", SqlDbType.Int).Value = aoDRV("SODB_LPI")
            loParam.Add("@SigQty", SqlDbType.Int).Value = aoDRV("SODB_SigQty")
            loParam.Add("@SewQty", SqlDbType.Int).Value = aoDRV("SODB_SewQty")
            loParam.Add("@FoldQty", SqlDbType.Int).Value = aoDRV("SODB_FoldQty")
            loParam.Add("@BindTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("SODB_BindTypeCode")
            loParam.Add("@BindInfo", SqlDbType.NVarChar, 1000).Value = aoDRV("SODB_BindInfo")
            loParam.Add("@PackingInfo", SqlDbType.NVarChar, 1000).Value = aoDRV("SODB_PackingInfo")
            ' Expected dates for thirteen production and shipping milestones; the Actual and
            ' Factory groups below repeat the same thirteen milestones in the same order.
            loParam.Add("@ExpectedMatInDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedMatInDate")
            loParam.Add("@ExpectedFirstProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedFirstProofDate")
            loParam.Add("@ExpectedSecondProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedSecondProofDate")
            loParam.Add("@ExpectedThirdProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedThirdProofDate")
            loParam.Add("@ExpectedOzalidDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedOzalidDate")
            loParam.Add("@ExpectedOKPressDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedOKPressDate")
            loParam.Add("@ExpectedPaperCutOffDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedPaperCutOffDate")
            loParam.Add("@ExpectedPaperArrivalDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedPaperArrivalDate")
            loParam.Add("@ExpectedColorInspectionDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedColorInspectionDate")
            loParam.Add("@ExpectedFNGDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedFNGDate")
            loParam.Add("@ExpectedExFacDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedExFacDate")
            loParam.Add("@ExpectedETDDate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedETDDate")
            loParam.Add("@ExpectedETADate", SqlDbType.DateTime).Value = aoDRV("SODB_ExpectedETADate")


            ' Actual dates, one for each expected milestone above, so a milestone added to one
            ' group is normally added to all three.
            loParam.Add("@ActualMatInDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualMatInDate")
            loParam.Add("@ActualFirstProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualFirstProofDate")
            loParam.Add("@ActualSecondProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualSecondProofDate")
            loParam.Add("@ActualThirdProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualThirdProofDate")
            loParam.Add("@ActualOzalidDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualOzalidDate")
            loParam.Add("@ActualOKPressDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualOKPressDate")
            loParam.Add("@ActualPaperCutOffDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualPaperCutOffDate")
            loParam.Add("@ActualPaperArrivalDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualPaperArrivalDate")
            loParam.Add("@ActualColorInspectionDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualColorInspectionDate")
            loParam.Add("@ActualFNGDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualFNGDate")
            loParam.Add("@ActualExFacDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualExFacDate")
            loParam.Add("@ActualETDDate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualETDDate")
            loParam.Add("@ActualETADate", SqlDbType.DateTime).Value = aoDRV("SODB_ActualETADate")

            ' Factory dates complete the third parallel set of thirteen milestones.
            loParam.Add("@FactoryMatInDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryMatInDate")
            loParam.Add("@FactoryFirstProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryFirstProofDate")
            loParam.Add("@FactorySecondProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactorySecondProofDate")
            loParam.Add("@FactoryThirdProofDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryThirdProofDate")
            loParam.Add("@FactoryOzalidDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryOzalidDate")
            loParam.Add("@FactoryOKPressDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryOKPressDate")
            loParam.Add("@FactoryPaperCutOffDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryPaperCutOffDate")
            loParam.Add("@FactoryPaperArrivalDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryPaperArrivalDate")
            loParam.Add("@FactoryColorInspectionDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryColorInspectionDate")
            loParam.Add("@FactoryFNGDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryFNGDate")
            loParam.Add("@FactoryExFacDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryExFacDate")
            loParam.Add("@FactoryETDDate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryETDDate")
            loParam.Add("@FactoryETADate", SqlDbType.DateTime).Value = aoDRV("SODB_FactoryETADate")

            ' Print quantity and the four money columns; prices use the same Decimal mapping as
            ' the dimensions.
            loParam.Add("@PrintQty", SqlDbType.Int).Value = aoDRV("SODB_PrintQty")
            loParam.Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("SODB_UnitPrice")
            loParam.Add("@RunOnPrice", SqlDbType.Decimal, 9).Value = aoDRV("SODB_RunOnPrice")
            loParam.Add("@ColorPrice", SqlDbType.Decimal, 9).Value = aoDRV("SODB_ColorPrice")
            loParam.Add("@OtherFee", SqlDbType.Decimal, 9).Value = aoDRV("SODB_OtherFee")

            loParam.Add("@Remark", SqlDbType.NVarChar, 2000).Value = aoDRV("SODB_Remark")
            ' The acting user comes from the current login, not from the row, so a save is
            ' attributed to whoever builds the command.
            loParam.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
            ' Timestamp maps to SQL Server's binary rowversion type, so this column must hold the
            ' byte array read with the row, not a date.
            loParam.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("SODB_RowVersion")
            ' Char(10) is fixed length, so a mode such as "ADD" arrives padded as "ADD" followed
            ' by seven spaces; SQL Server ignores trailing spaces in equality comparisons, so a
            ' plain comparison in the procedure still matches.
            loParam.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' These three flag parameters keep the SODB_ prefix in their names, unlike the rest,
            ' and must match the procedure's parameter names exactly.
            loParam.Add("@SODB_NotPingHu", SqlDbType.Bit).Value = aoDRV("SODB_NotPingHu")
            loParam.Add("@SODB_InShanghai", SqlDbType.Bit).Value = aoDRV("SODB_InShanghai")
            loParam.Add("@SODB_LogBooks", SqlDbType.Bit).Value = aoDRV("SODB_LogBooks")

        End With

        ' The caller owns the returned command and is responsible for disposing of it.
        Return loCmd

    End Function
    '----------------------------------------------------------------------------------------------

    Public Function SODetBookPartGetAll(ByVal asSONum As String, _
                                       ByVal aiLineNum As Integer, _
                                       ByVal aiBookLineNum As Integer) As SqlClient.SqlCommand
        ' Lists the parts of one book line; the language sequence lets the procedure pick
        ' translated text for the current login.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookPartGetAll"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
            ' TinyInt holds only 0 to 255, so the login's language sequence must fall in that
            ' range.
            loParam.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function
    '----------------------------------------------------------------------------------------------

    Public Function SODetBookPartGetAll2(ByVal asSONum As String, _
                                       ByVal aiLineNum As Integer, _
                                       ByVal aiBookLineNum As Integer) As SqlClient.SqlCommand
        ' Takes the same four parameters as SODetBookPartGetAll and differs only in the procedure
        ' it names, so the choice between them rests on the result set each procedure returns.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookPartGetAll2"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
            loParam.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function
    '----------------------------------------------------------------------------------------------

    Public Function SODetBookPart4AmendGetAll(ByVal asSONum As String, _
                                       ByVal aiLineNum As Integer, _
                                       ByVal aiBookLineNum As Integer, _
                                       ByVal aiVersionNum As Integer) As SqlClient.SqlCommand
        ' Same key as the part list above plus a version number, selecting the parts as held at
        ' one amendment version.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookPart4AmendGetAll"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
            loParam.Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            loParam.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function
    '----------------------------------------------------------------------------------------------

    Public Function SODetBookDel(ByVal asSONum As String, _
                                 ByVal aiLineNum As Integer, _
                                 ByVal aiBookLineNum As Integer) As SqlClient.SqlCommand
        ' Deletes a book line by key alone; unlike the save builders it sends no row version, so
        ' nothing in the command ties the delete to the copy of the row the caller last read.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookDel"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
            loParam.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
        End With
        Return loCmd
    End Function
    '----------------------------------------------------------------------------------------------

    Public Function SODetBookPartSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        ' Maps one book-part row, whose columns carry the SOBP_ prefix, onto SODetBookPartSave.
        ' Here @BookLineNum is input only, so the part's parent book line is taken exactly as
        ' stored in SOBP_SODBLineNum.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookPartSave"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = aoDRV.Item("SOBP_SOOrderNum")
            loParam.Add("@LineNum", SqlDbType.Int).Value = aoDRV.Item("SOBP_SODLineNum")
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aoDRV.Item("SOBP_SODBLineNum")
            ' Part code and part number extend the book-line key; together the five values
            ' identify one part, as in SODetBookPartDel and SODetBookPartGetOne.
            loParam.Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("SOBP_BookPartCode")
            loParam.Add("@BookPartNum", SqlDbType.VarChar, 10).Value = aoDRV.Item("SOBP_BookPartNum")
            ' Six colour counts in positive and negative pairs, each pair in plain, S and V forms,
            ' all sent as Int.
            loParam.Add("@ColorPosQty", SqlDbType.Int).Value = aoDRV.Item("SOBP_ColorPosQty")
            loParam.Add("@ColorNegQty", SqlDbType.Int).Value = aoDRV.Item("SOBP_ColorNegQty")
            loParam.Add("@ColorPosSQty", SqlDbType.Int).Value = aoDRV.Item("SOBP_ColorPosSQty")
            loParam.Add("@ColorNegSQty", SqlDbType.Int).Value = aoDRV.Item("SOBP_ColorNegSQty")
            loParam.Add("@ColorPosVQty", SqlDbType.Int).Value = aoDRV.Item("SOBP_ColorPosVQty")
            loParam.Add("@ColorNegVQty", SqlDbType.Int).Value = aoDRV.Item("SOBP_ColorNegVQty")

            loParam.Add("@PPQty", SqlDbType.Int).Value = aoDRV.Item("SOBP_PPQty")
            ' Parameters are bound by name when a stored procedure runs, so the order of these Add
            ' calls does not matter; only the names must match the procedure.
            loParam.Add("@FOLDQTY", SqlDbType.Int).Value = aoDRV.Item("SOBP_FoldQty")
            loParam.Add("@FORMEQTY", SqlDbType.Int).Value = aoDRV.Item("SOBP_FormeQty")
            loParam.Add("@SIGQTY", SqlDbType.Int).Value = aoDRV.Item("SOBP_SigQty")

            loParam.Add("@MACHINEHEAD", SqlDbType.Decimal, 9).Value = aoDRV.Item("SOBP_MachineHead")
            ' The column is written in lower case; DataTable column lookup falls back to a
            ' case-insensitive match, so it still resolves to the column as declared.
            loParam.Add("@COLORBOOK", SqlDbType.Decimal, 9).Value = aoDRV.Item("SOBP_colorbook")
            ' Print sequence and the two print flags travel with the part's quantity data.
            loParam.Add("@SOBP_BookPartPrintSeq", SqlDbType.Int).Value = aoDRV.Item("SOBP_BookPartPrintSeq")
            loParam.Add("@SOBP_BookPrint", SqlDbType.Bit).Value = aoDRV.Item("SOBP_BookPrint")
            loParam.Add("@SOBP_RoutingPrint", SqlDbType.Bit).Value = aoDRV.Item("SOBP_RoutingPrint")
            ' Paper weight and price use the same Decimal Size argument as the book-line prices.
            loParam.Add("@PapWgt", SqlDbType.Decimal, 9).Value = aoDRV.Item("SOBP_PapWgt")
            loParam.Add("@PapPrice", SqlDbType.Decimal, 9).Value = aoDRV.Item("SOBP_PapPrice")
          
            ' Paper type, origin and brand are NVarChar, so text outside the server's code page is
            ' kept.
            loParam.Add("@PapType", SqlDbType.NVarChar, 100).Value = aoDRV.Item("SOBP_PapType")
            loParam.Add("@PapOrigin", SqlDbType.NVarChar, 100).Value = aoDRV.Item("SOBP_PapOrigin")
            loParam.Add("@PapBrand", SqlDbType.NVarChar, 100).Value = aoDRV.Item("SOBP_PapBrand")
            loParam.Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("SOBP_MachineTypeCode")
            loParam.Add("@PostRoutingCode", SqlDbType.VarChar, 50).Value = aoDRV.Item("SOBP_PostRoutingCode")
            loParam.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
            ' Rowversion of the part row, sent back as read, on the same terms as the book-line
            ' save.
            loParam.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("SOBP_RowVersion")
            loParam.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' Added last, which is harmless because binding is by name.
            loParam.Add("@SOBP_IsPrinting", SqlDbType.Bit).Value = aoDRV.Item("SOBP_IsPrinting")

        End With

        Return loCmd

    End Function
    '----------------------------------------------------------------------------------------------

    Public Function SODetBookPartDel(ByVal asSONum As String, _
                                    ByVal aiLineNum As Integer, _
                                    ByVal aiBookLineNum As Integer, _
                                    ByVal asBookPartCode As String, _
                                    ByVal asBookPartNum As String) As SqlClient.SqlCommand
        ' Deletes one part by its full five-value key and records the acting user; like
        ' SODetBookDel it sends no row version.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookPartDel"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
            loParam.Add("@BookPartCode", SqlDbType.VarChar, 10).Value = asBookPartCode
            loParam.Add("@BookPartNum", SqlDbType.VarChar, 10).Value = asBookPartNum
            loParam.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
        End With
        Return loCmd
    End Function
    '----------------------------------------------------------------------------------------------

    Public Function SODetBookPartGetOne(ByVal asSONum As String, _
                                   ByVal aiLineNum As Integer, _
                                   ByVal aiBookLineNum As Integer, _
                                   ByVal asBookPartCode As String, _
                                   ByVal asBookPartNum As String) As SqlClient.SqlCommand
        ' Fetches one part by its full key with text for the current language.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookPartGetOne"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
            ' Nothing would leave the parameter value null, which SqlClient treats as not
            ' supplied, so the call would fail; mapping Nothing to an empty string always sends a
            ' value, e.g. a Nothing part code arrives as '' rather than NULL.
            loParam.Add("@BookPartCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asBookPartCode), "", asBookPartCode)
            loParam.Add("@BookPartNum", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asBookPartNum), "", asBookPartNum)
            loParam.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function
    '----------------------------------------------------------------------------------------------

    Public Function SOXCostDel(ByVal asID As Long, ByVal asSONum As String) As SqlClient.SqlCommand
        ' Deletes one extra-cost entry by ID within an order. The Long argument is sent as an Int
        ' parameter, so it must fall within the Int32 range, and the size 9 has no effect on a
        ' fixed-size Int.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOXCostDel"
            loParam = .Parameters
            loParam.Add("@ID", SqlDbType.Int, 9).Value = asID
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
        End With
        Return loCmd
    End Function
    '----------------------------------------------------------------------------------------
    Public Function SODet4AmendGetOne(ByVal asSONum As String, _
                               ByVal aiLineNum As Integer, _
                               ByVal aiVersionNum As Short) As SqlClient.SqlCommand
        ' Fetches one order line as held at a given amendment version; the Short version number
        ' widens to the Int parameter without loss.
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODet4AmendGetOne"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loParam.Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            loParam.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Same as SODet4AmendGetOne one level down, adding the book line number to select a single
    ''' book line at that version.
    ''' </summary>
    Public Function SODetBook4AmendGetOne(ByVal asSONum As String, _
                                ByVal aiLineNum As Integer, _
                                ByVal aiBookLineNum As Integer, _
                                ByVal aiVersionNum As Short) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand
        Dim loParam As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBook4AmendGetOne"
            loParam = .Parameters
            loParam.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            loParam.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loParam.Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
            loParam.Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            loParam.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function
End Module
End Namespace
