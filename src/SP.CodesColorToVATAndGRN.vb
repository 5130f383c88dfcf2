' Builds stored-procedure commands, without running them, for the reference-code screens (colors,
' sales offices, sales groups, product types, invoice types, CItemType codes, paper grain, VAT and
' ItemAC3 entries) and for reading, posting, deleting and rolling back GRN records. Each function
' creates a new SqlCommand, sets CommandType to StoredProcedure, names the procedure and adds
' typed parameters. It returns the command with no connection, so the caller must attach a
' connection, and any transaction, before executing it. The module holds no state of its own.
' Per-user values come from the shared Login module at the moment each function is called: UserID
' is sent as ActionBy on saves, posts and most deletes, and LangSeqNum is sent by most list
' functions.
Namespace Library
Partial Public Module SP
    ''' <summary>
    ''' Reads the ItemAC3 fields from the bound row and returns an unexecuted ItemAC3Save command.
    ''' The return type is Object even though the value is always a SqlCommand, so a caller that
    ''' needs SqlCommand members must cast it. The columns are read with an ITMAC3_ prefix, unlike
    ''' the other save functions here, so the DataRowView must come from a source that uses those
    ''' exact column names. A missing column makes the indexer throw before any command is returned.
    ''' </summary>
    Public Function ItemAC3Save(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As Object
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC3Save"
            With .Parameters
                ' The values go across exactly as they sit in the row. A DBNull in any column is
                ' sent as SQL NULL, and nothing here trims the text or checks its length.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("ITMAC3_Code")
                .Add("@TypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ITMAC3_ItemTypeCode")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("ITMAC3_Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("ITMAC3_Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("ITMAC3_Desc_3")
                ' IsSuspend is sent as a Bit, so the column must hold a Boolean or DBNull rather
                ' than text.
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("ITMAC3_IsSuspend")
                ' The row's stored timestamp is passed back unchanged with the save. The bound row
                ' must therefore carry the RowVersion value it was loaded with, not one that was
                ' read later.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ITMAC3_RowVersion")
                ' ActionBy is read from Login when the command is built, not when it runs. A
                ' command built under one user records that user even if it is executed after a
                ' user switch.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The save mode is passed through untouched. Which strings are accepted, and what
                ' each one does, is decided by the stored procedure, not here.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function
    Public Function ItemAC3GetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC3GetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Lists colors in the current user's language. LangSeqNum is bound as TinyInt, so the Login
    ''' value must fall within 0 to 255, or execution fails when the parameter is converted.
    ''' </summary>
    Public Function ColorList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ColorList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as ColorList, with the sales-office procedure: one language parameter and no
    ''' filter.
    ''' </summary>
    Public Function SalesOfficeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesOfficeList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as ColorList, for sales groups.
    ''' </summary>
    Public Function SalesGroupList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesGroupList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as ColorList, for product types.
    ''' </summary>
    Public Function ProductTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProductTypeList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function


    ''' <summary>
    ''' Same shape as ColorList, for invoice types.
    ''' </summary>
    Public Function InvoiceTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceTypeList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one color by code and sends the current user as ActionBy. The delete functions for
    ''' sales offices, sales groups, product types, invoice types, CItemType codes, paper grain and
    ''' VAT bind the same two parameters the same way.
    ''' </summary>
    Public Function ColorDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ColorDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two parameters as ColorDel, for sales offices.
    ''' </summary>
    Public Function SalesOfficeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesOfficeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function SalesGroupDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesGroupDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function ProductTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProductTypeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function InvoiceTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceTypeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds a ColorSave command from unprefixed columns: Code, Desc_1, Desc_2, Desc_3, IsSuspend
    ''' and RowVersion. CItemTypeCodeSave and PaperGrainSave read exactly the same column names and
    ''' sizes, so one row layout feeds all three. Like ItemAC3Save, it returns the command typed as
    ''' Object.
    ''' </summary>
    Public Function ColorSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As Object
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ColorSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                ' The three descriptions are NVarChar, so non-Latin text survives. Codes and
                ' ActionBy are plain VarChar.
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Fetches a single color by code. The GetOne functions that follow for sales office, sales
    ''' group, product type, CItemType code, paper grain and VAT differ only in the procedure name.
    ''' </summary>
    Public Function ColorGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ColorGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    Public Function SalesOfficeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesOfficeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    Public Function SalesGroupGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesGroupGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    Public Function ProductTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProductTypeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Unlike most list functions here, this one sends no LangSeqNum and no other parameter.
    ''' Whatever the procedure returns does not depend on the logged-in user's language.
    ''' </summary>
    Public Function CItemTypeCodeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CItemTypeCodeList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one CItemType code, recording the acting user. It has the same parameter pair as
    ''' ColorDel.
    ''' </summary>
    Public Function CItemTypeCodeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CItemTypeCodeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The row must expose Code, Desc_1 to Desc_3, IsSuspend and RowVersion, just as for ColorSave.
    ''' </summary>
    Public Function CItemTypeCodeSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As Object
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CItemTypeCodeSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Single-row lookup for a CItemType code, keyed by a VarChar(10) code.
    ''' </summary>
    Public Function CItemTypeCodeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CItemTypeCodeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-grain list filtered only by the user's language sequence number.
    ''' </summary>
    Public Function PaperGrainList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperGrainList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-grain delete with the code plus ActionBy from Login.
    ''' </summary>
    Public Function PaperGrainDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperGrainDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The same row layout and parameter set as ColorSave, sent to PaperGrainSave.
    ''' </summary>
    Public Function PaperGrainSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As Object
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperGrainSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-row lookup for one paper-grain code.
    ''' </summary>
    Public Function PaperGrainGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperGrainGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    '<<VAT>>
    Public Function VATList() As SqlClient.SqlCommand
        ' VATList takes no language parameter, so the procedure gets no language selection from
        ' this side.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "VATList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one VAT code, sending ActionBy like the other code deletes.
    ''' </summary>
    Public Function VATDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "VATDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The VAT save carries a numeric Value in place of the three description columns. It still
    ''' sends IsSuspend, RowVersion, ActionBy and the save mode like the other saves.
    ''' </summary>
    Public Function VATSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As Object
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "VATSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                ' The third argument is the parameter Size, not its precision or scale, and
                ' neither Precision nor Scale is set here. The column should hold a numeric value,
                ' and the server converts it to the procedure's declared decimal type.
                .Add("@Value", SqlDbType.Decimal, 9).Value = aoDRV("Value")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one VAT entry by its code.
    ''' </summary>
    Public Function VATGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "VATGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ' Invent Type combo for
    ' 1. Unplanned In
    ' 2. Unplanned Out

    Public Function InventTypeListCombo(ByVal asTransTypeCode As String) As SqlClient.SqlCommand
        ' The transaction-type code is the only filter. It is bound as VarChar(10), and an empty
        ' or unknown code is passed as given, with the result left to the procedure.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventTypeListCombo"
            With .Parameters
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = asTransTypeCode
            End With
        End With
        Return loCmd
    End Function

    ' Invent Type combo for Unplanned In

    Public Function InventTypeListCombo4UnplanIn() As SqlClient.SqlCommand
        ' A fixed-purpose variant with no parameters. The choice of rows lives entirely inside its
        ' procedure, unlike InventTypeListCombo, where the caller passes the transaction type.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventTypeListCombo4UnplanIn"
        End With
        Return loCmd
    End Function

    ' Stock Aging Range
    Public Function InventAgingRangeListCombo() As SqlClient.SqlCommand
        ' Returns a parameterless command for the aging-range combo. Any filtering or ordering
        ' happens in the procedure.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventAgingRangeListCombo"
        End With
        Return loCmd
    End Function

    ' GRN
    Public Function GRNMasterGetOne(ByVal asGRNNum As String) As SqlClient.SqlCommand
        ' GRN numbers are bound as VarChar(15), wider than the 10 characters used for reference
        ' codes. Every GRN function here uses that width.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNMasterGetOne"
            With .Parameters
                .Add("@GRNNum", SqlDbType.VarChar, 15).Value = asGRNNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches all detail lines of one GRN, with the user's language sent alongside the GRN number.
    ''' </summary>
    Public Function GRNDetGetAll(ByVal asGRNNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNDetGetAll"
            With .Parameters
                .Add("@GRNNum", SqlDbType.VarChar, 15).Value = asGRNNum
                ' The explicit size of 0 has no effect for a fixed-size TinyInt. The parameter
                ' behaves like the other LangSeqNum parameters, which omit the size.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the GRNPost call for one GRN number. The current user is sent as ActionBy, so
    ''' Login.UserID must already be set.
    ''' </summary>
    Public Function GRNPost(ByVal asGRNNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNPost"
            With .Parameters
                .Add("@GRNNum", SqlDbType.VarChar, 15).Value = asGRNNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes a GRN by number, recording the acting user in the same way as GRNPost.
    ''' </summary>
    Public Function GRNDel(ByVal asGRNNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNDel"
            With .Parameters
                .Add("@GRNNum", SqlDbType.VarChar, 15).Value = asGRNNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
    Public Function FreightDelete(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightDelete"
            With .Parameters
                .Add("@Fre_Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    Public Function GRNMasterVoid4Rollback(ByVal asGRNNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNMasterVoid4Rollback"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asGRNNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one GRN detail line. The Integer line number is bound as SmallInt, so it must fit
    ''' -32768 to 32767, or execution fails when the value is converted.
    ''' </summary>
    Public Function GRNDetGetOne(ByVal asGRNNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNDetGetOne"
            With .Parameters
                .Add("@GRNNum", SqlDbType.VarChar, 15).Value = asGRNNum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes a GRN detail line. The line number comes in as a string so that the caller can leave
    ''' it empty.
    ''' </summary>
    Public Function GRNDetDel(ByVal asGRNNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNDetDel"
            With .Parameters
                .Add("@GRNNum", SqlDbType.VarChar, 15).Value = asGRNNum
                ' IIf maps an empty line number to DBNull, and any other text is passed on to be
                ' converted to SmallInt when the command runs. For example, "" or Nothing (which
                ' equals "" in VB) sends NULL, while "3" sends 3. Non-numeric text such as "A" is
                ' accepted here but fails at execution. What a NULL line number means is decided
                ' by the GRNDetDel procedure.
                .Add("@LineNum", SqlDbType.SmallInt).Value = IIf(asLineNum = "", DBNull.Value, asLineNum)
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

End Module
End Namespace
