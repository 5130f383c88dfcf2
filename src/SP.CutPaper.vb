' These functions build SqlCommand objects for stored procedures behind cut paper records, without
' running them: master lists and lookups, master and detail saves, status actions, deletes, and
' paper and customer item searches. Each call returns a new command set to
' CommandType.StoredProcedure with no connection or transaction, so the caller must attach them,
' execute the command and dispose of it. Company code, language sequence and user ID are read from
' Login when the command is built, so Login must be filled before any of these are called. The two
' save builders copy values from a DataRowView by fixed column names (CPM_ for the master, CPD_
' for the detail), so the bound row must carry those columns.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP


#Region "Cut Paper Note"

    ''' <summary>
    ''' Builds the filtered master list. Every filter arrives as a string and is sent without
    ''' trimming or conversion, so an empty string reaches the procedure as an empty string rather
    ''' than NULL. The two time bounds are sent as VarChar(20) text, not DateTime, so the procedure
    ''' alone decides how to parse them and how to treat a blank bound. String values longer than a
    ''' parameter's declared size are truncated by SqlClient before sending.
    ''' </summary>
    Public Function CutPaperMasterList( _
    ByVal asCPNum As String, _
    ByVal asItemNum As String, _
    ByVal asStatusCode As String, _
    ByVal asCPNICode As String, _
    ByVal asPrintCode As String, _
    ByVal asTimeFrom As String, _
    ByVal asTimeTo As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterList"
            With .Parameters
                ' The company is taken from the session rather than passed in, so a caller cannot
                ' list another company's records through this builder.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@CPNICode", SqlDbType.VarChar, 20).Value = asCPNICode
                .Add("@PrintCode", SqlDbType.VarChar, 20).Value = asPrintCode
                .Add("@DateTimeFrom", SqlDbType.VarChar, 20).Value = asTimeFrom
                .Add("@DateTimeTo", SqlDbType.VarChar, 20).Value = asTimeTo
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one master by CPNum only. Unlike the list, it sends no company code, so the number
    ''' alone selects the record; the language sequence is sent with it.
    ''' </summary>
    Public Function CutPaperMasterGetOne( _
    ByVal asCPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterGetOne"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Maps one master row onto the save procedure's parameters. Each value comes from the
    ''' DataRowView by column name, so a missing column throws when the command is built, and a
    ''' DBNull cell is sent as SQL NULL. asSaveMode is passed through unchanged, so the same builder
    ''' serves every save mode the procedure accepts.
    ''' </summary>
    Public Function CutPaperMasterSave( _
    ByVal aoDRV As DataRowView, _
    ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterSave"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = aoDRV("CPM_CPNum")
                ' The procedure parameter is @CPNINum but the row column is CPM_CPNICode. Renaming
                ' either side must keep this pairing.
                .Add("@CPNINum", SqlDbType.VarChar, 20).Value = aoDRV("CPM_CPNICode")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("CPM_OrderDate")
                .Add("@ExpectInDate", SqlDbType.DateTime).Value = aoDRV("CPM_ExpectInDate")
                .Add("@OutItemNum", SqlDbType.VarChar, 20).Value = aoDRV("CPM_OutItemNum")
                .Add("@OutLotNum", SqlDbType.VarChar, 15).Value = aoDRV("CPM_OutLotNum")
                .Add("@OutLotDetLineNum", SqlDbType.SmallInt).Value = aoDRV("CPM_OutLotDetLineNum")
                .Add("@OutQty", SqlDbType.Decimal, 9).Value = aoDRV("CPM_OutQty")
                .Add("@OutUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("CPM_OutUOMCode")
                .Add("@OutWarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("CPM_OutWarehouseCode")
                .Add("@OutWHLocation", SqlDbType.VarChar, 15).Value = aoDRV("CPM_OutWHLocation")
                .Add("@OutInventTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("CPM_OutInventTypeCode")
                .Add("@OutUnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("CPM_OutUnitPrice")
                .Add("@OutWeight", SqlDbType.Decimal, 9).Value = aoDRV("CPM_OutWeight")
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV("CPM_SuppCode")
                .Add("@OperationCost", SqlDbType.Decimal, 9).Value = aoDRV("CPM_OperationCost")
                .Add("@InWarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("CPM_InWarehouseCode")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("CPM_Remark")
                ' Company code and the acting user come from Login, not from the row, so they
                ' always reflect the session that builds the command, whatever the row holds.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("CPM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Sends the row's CPM_RowVersion unchanged as a timestamp. The row must already
                ' hold the value read from the database, which means it was filled by a query that
                ' returned that column.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CPM_RowVersion")
                ' SaveMode is fixed-length Char(10), so the server sees a shorter mode string
                ' padded with trailing spaces to ten characters.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up a single paper item by item number within the session company. The 4CPM, 4CPN and
    ''' 4CPD forms of the paper and customer item searches send the same parameter set and differ
    ''' only in the procedure name.
    ''' </summary>
    Public Function PaperSearchOne4CPM( _
    ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4CPM"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same parameters as the single-item lookup, but a different procedure, so the lot-level
    ''' result for the item comes from PaperSearchLot4CPM.
    ''' </summary>
    Public Function PaperSearchLot4CPM( _
    ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchLot4CPM"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Identical in shape to PaperSearchLot4CPM. Only the procedure name differs, so the caller
    ''' picks the variant that matches its screen.
    ''' </summary>
    Public Function PaperSearchLot4CPN( _
    ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchLot4CPN"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no item number. Only the company and language are sent, so the procedure returns
    ''' whatever search list it builds for the whole company.
    ''' </summary>
    Public Function PaperSearch4CPM() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4CPM"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same parameters as PaperSearch4CPM, calling the 4CPN procedure.
    ''' </summary>
    Public Function PaperSearch4CPN() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4CPN"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Loads every detail line under one CPNum. As with CutPaperMasterGetOne, no company code is
    ''' sent.
    ''' </summary>
    Public Function CutPaperDetGetAll( _
    ByVal asCPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperDetGetAll"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Picks a single detail line by the same CPNum and LineNum pair that CutPaperDetSave and
    ''' CutPaperDetDel send. The line number is sent as Int.
    ''' </summary>
    Public Function CutPaperDetGetOne( _
    ByVal asCPNum As String, _
    ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperDetGetOne"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Maps one detail row onto the detail save procedure. Unlike the master save, it sends no
    ''' company code and no status code, only the row values, the acting user, the row version and
    ''' the save mode. Column lookups behave as in CutPaperMasterSave: a missing CPD_ column throws
    ''' at build time, and DBNull goes out as NULL.
    ''' </summary>
    Public Function CutPaperDetSave( _
    ByVal aoDRV As DataRowView, _
    ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperDetSave"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = aoDRV("CPD_CPNum")
                ' The line number is read from the row, so a new line must already have a value in
                ' CPD_LineNum, or NULL is sent for the procedure to handle.
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("CPD_LineNum")
                .Add("@InItemNum", SqlDbType.VarChar, 20).Value = aoDRV("CPD_InItemNum")
                .Add("@InLotNum", SqlDbType.VarChar, 15).Value = aoDRV("CPD_InLotNum")
                .Add("@InQty", SqlDbType.Decimal, 9).Value = aoDRV("CPD_InQty")
                .Add("@InUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("CPD_InUOMCode")
                .Add("@InWarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("CPD_InWarehouseCode")
                ' The inbound location is declared as VarChar(22), while the master's outbound
                ' location is declared as VarChar(15). Values are cut to whichever size the
                ' parameter declares.
                .Add("@InWHLocation", SqlDbType.VarChar, 22).Value = aoDRV("CPD_InWHLocation")
                .Add("@InInventTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("CPD_InInventTypeCode")
                .Add("@InUnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("CPD_InUnitPrice")
                .Add("@InWeight", SqlDbType.Decimal, 9).Value = aoDRV("CPD_InWeight")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Carries the detail row's CPD_RowVersion as loaded, the same way the master save
                ' sends its own version column.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CPD_RowVersion")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' A company-wide paper search with no item filter, sent to the 4CPD procedure.
    ''' </summary>
    Public Function PaperSearch4CPD() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4CPD"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' A single-item paper lookup for the 4CPD procedure, with the same parameters as
    ''' PaperSearchOne4CPM.
    ''' </summary>
    Public Function PaperSearchOne4CPD( _
    ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4CPD"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Post, Out, In, Void and Del all send only the cut paper number and the acting user. Which
    ''' action runs depends solely on the procedure name, and this module checks neither the
    ''' record's status nor any order between these actions.
    ''' </summary>
    Public Function CutPaperMasterPost( _
    ByVal asCPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterPost"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two parameters as CutPaperMasterPost, routed to CutPaperMasterOut.
    ''' </summary>
    Public Function CutPaperMasterOut( _
    ByVal asCPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterOut"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two parameters, routed to CutPaperMasterIn.
    ''' </summary>
    Public Function CutPaperMasterIn( _
    ByVal asCPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterIn"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two parameters, routed to CutPaperMasterVoid.
    ''' </summary>
    Public Function CutPaperMasterVoid( _
    ByVal asCPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterVoid"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function CutPaperMasterVoid4Rollback( _
    ByVal asCPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterVoid4Rollback"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes at master level by CPNum, stamped with the acting user. Whether detail lines go with
    ''' it is left to the procedure.
    ''' </summary>
    Public Function CutPaperMasterDel( _
    ByVal asCPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperMasterDel"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one detail line, addressed by the CPNum and LineNum pair that CutPaperDetGetOne
    ''' uses.
    ''' </summary>
    Public Function CutPaperDetDel( _
    ByVal asCPNum As String, _
    ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPaperDetDel"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up lot detail by PMNum and line number rather than by a cut paper number. Only the
    ''' language sequence is added from the session, with no company code.
    ''' </summary>
    Public Function SchInventLotDet4PMDet( _
    ByVal asPMNum As String, _
    ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SchInventLotDet4PMDet"
            With .Parameters
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The customer item searches mirror the paper searches: the list forms send only company and
    ''' language, and the One and Lot forms add an item number. Each variant pairs with the paper
    ''' search of the same suffix.
    ''' </summary>
    Public Function CustItemSearch4CPM() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4CPM"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Company-wide customer item list for the 4CPN procedure.
    ''' </summary>
    Public Function CustItemSearch4CPN() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4CPN"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single customer item lookup by item number for the 4CPM procedure.
    ''' </summary>
    Public Function CustItemSearchOne4CPM( _
    ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4CPM"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lot-level customer item lookup for the 4CPM procedure, with the same parameters as the
    ''' single lookup.
    ''' </summary>
    Public Function CustItemSearchLot4CPM( _
    ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchLot4CPM"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lot-level customer item lookup for the 4CPN procedure.
    ''' </summary>
    Public Function CustItemSearchLot4CPN( _
    ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchLot4CPN"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Company-wide customer item list for the 4CPD procedure.
    ''' </summary>
    Public Function CustItemSearch4CPD() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4CPD"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single customer item lookup for the 4CPD procedure. As with every builder here, the item
    ''' number is sent as given and is truncated to 20 characters if longer.
    ''' </summary>
    Public Function CustItemSearchOne4CPD( _
    ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4CPD"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

#End Region


End Module
End Namespace
