' Builds SqlCommand objects for named stored procedures and returns them without running them.
' Each function creates a new command typed as StoredProcedure, fills its parameters and hands it
' back. Most pass the session company code and language number along with item, warehouse, owner
' or customer codes from the caller, and a few pass the current user ID instead. Nothing is shared
' between calls except the session values, which are read at the moment each command is built. The
' caller must attach a connection, execute the command, read any results or output values and
' dispose of it. CtrlLblUpd also appends lines to a text file when it builds its command.
Namespace Library
Partial Public Module SP
    ''' <summary>
    ''' The returned command has no Connection. CompanyCode and LangSeqNum are copied in now, so a
    ''' command built before those values change keeps the old ones.
    ''' </summary>
    Public Function ItemSearchLot4Movement(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        ' StoredProcedure makes SqlClient send CommandText as a procedure name and bind parameters
        ' by name. The Add order below does not have to match the procedure's declaration, but
        ' every name must match exactly.
        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "ItemSearchLot4Movement"

        With locSqlCommand.Parameters
            ' Size caps what is sent for an input parameter. With a size of 10, a 12-character
            ' company code reaches the procedure as its first 10 characters instead of raising an
            ' error.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            ' If asItemNum is Nothing, the parameter has no value and SqlClient leaves it out of
            ' the call. The procedure's default then applies, or execution fails if it has none.
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            ' TinyInt holds 0 to 255. A LangSeqNum outside that range fails when the command is
            ' executed, not here.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Takes the same three parameters as ItemSearchLot4Movement, so a caller can swap one for the
    ''' other without changing how it binds or reads them.
    ''' </summary>
    Public Function CustItemSearchLot4Movement(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        ' A misspelt procedure name is only caught at execution, as a server error. Building the
        ' command never checks it.
        locSqlCommand.CommandText = "CustItemSearchLot4Movement"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' The Adjustment, ChangeType, Split and UnplanIssue groups each have a Paper, an Item and a
    ''' CustItem builder, and within a group they differ only in CommandText.
    ''' </summary>
    Public Function PaperSearchLot4Adjustment(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        ' The procedure receives the company code, item number and language number, all as read at
        ' build time.
        locSqlCommand.CommandText = "PaperSearchLot4Adjustment"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Takes the same item-number input as the Paper builder above, capped at 20 characters when
    ''' sent.
    ''' </summary>
    Public Function ItemSearchLot4Adjustment(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "ItemSearchLot4Adjustment"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Customer-item variant of the adjustment lot search, with the same parameter list.
    ''' </summary>
    Public Function CustItemSearchLot4Adjustment(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "CustItemSearchLot4Adjustment"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Paper builder for ChangeType. Only the procedure name differs from the Adjustment builders.
    ''' </summary>
    Public Function PaperSearchLot4ChangeType(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "PaperSearchLot4ChangeType"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Item builder for ChangeType. Same inputs, so an item number of 25 characters is sent as its
    ''' first 20.
    ''' </summary>
    Public Function ItemSearchLot4ChangeType(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "ItemSearchLot4ChangeType"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' CustItem builder for ChangeType, with parameters identical to its two neighbours.
    ''' </summary>
    Public Function CustItemSearchLot4ChangeType(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "CustItemSearchLot4ChangeType"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Paper builder for Split. Like the rest of the group, no warehouse or owner code is sent,
    ''' only company, item and language.
    ''' </summary>
    Public Function PaperSearchLot4Split(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "PaperSearchLot4Split"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Item builder for Split.
    ''' </summary>
    Public Function ItemSearchLot4Split(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "ItemSearchLot4Split"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' CustItem builder for Split.
    ''' </summary>
    Public Function CustItemSearchLot4Split(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "CustItemSearchLot4Split"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Paper builder for UnplanIssue, with the same three-parameter shape.
    ''' </summary>
    Public Function PaperSearchLot4UnplanIssue(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "PaperSearchLot4UnplanIssue"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Item builder for UnplanIssue.
    ''' </summary>
    Public Function ItemSearchLot4UnplanIssue(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "ItemSearchLot4UnplanIssue"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' CustItem builder for UnplanIssue, the last of the four three-way groups.
    ''' </summary>
    Public Function CustItemSearchLot4UnplanIssue(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim locSqlCommand As New SqlClient.SqlCommand

        locSqlCommand.CommandType = CommandType.StoredProcedure
        locSqlCommand.CommandText = "CustItemSearchLot4UnplanIssue"

        With locSqlCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return locSqlCommand
    End Function
    ''' <summary>
    ''' Lists by warehouse rather than by item. The only value from the caller is the warehouse
    ''' code, sent as at most 10 characters.
    ''' </summary>
    Public Function PaperSearch4MIDet_Popup2(ByVal asWarehouseCode As String) As SqlClient.SqlCommand
        Dim lcCommand As New SqlClient.SqlCommand

        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.CommandText = "PaperSearch4MIDet_Popup2"

        With lcCommand.Parameters
            ' The company code here comes from Login.CompanyCode, while most builders in this
            ' module read the unqualified CompanyCode. Either way it is read when the command is
            ' built.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return lcCommand
    End Function
    Public Function PaperSearchOne4MIDet_Popup2(ByVal asItemNum As String, ByVal asWarehouseCode As String) As SqlClient.SqlCommand
        Dim lcCommand As New SqlClient.SqlCommand

        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.CommandText = "PaperSearchOne4MIDet_Popup2"

        With lcCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
        End With

        Return lcCommand
    End Function
    ''' <summary>
    ''' Takes the same two inputs as the single-item search, sent to the lot procedure under the
    ''' same parameter names.
    ''' </summary>
    Public Function PaperSearchLot4MIDet_Popup2(ByVal asItemNum As String, ByVal asWarehouseCode As String) As SqlClient.SqlCommand
        Dim lcCommand As New SqlClient.SqlCommand

        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.CommandText = "PaperSearchLot4MIDet_Popup2"

        With lcCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
        End With

        Return lcCommand
    End Function
    ''' <summary>
    ''' Carries an original print number and a new one into JOMasterClone. It passes no company code
    ''' or language number.
    ''' </summary>
    Public Function JOMasterClone(ByVal asPrintNum_Ori As String, ByVal asPrintNum_New As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterClone"

            With .Parameters
                ' Both print numbers are capped at 15 characters when sent.
                .Add("@PrintNum_Ori", SqlDbType.VarChar, 15).Value = asPrintNum_Ori
                .Add("@PrintNum_New", SqlDbType.VarChar, 15).Value = asPrintNum_New
                ' Direction is set on the parameter already added, found by its name. After
                ' execution, Parameters("@PrintNum_New").Value holds whatever the procedure left
                ' there, also limited to 15 characters.
                .Item("@PrintNum_New").Direction = ParameterDirection.InputOutput
                ' The user ID is read from Login when the command is built.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' The item-return searches come in list, One and Lot forms for Paper, Item and CustItem. The
    ''' list forms take only the warehouse-owner code, and the One and Lot forms add an item number.
    ''' </summary>
    Public Function PaperSearch4ItemReturn(ByVal asWHOwnerCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "PaperSearch4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            ' The owner code is capped at 10 characters. Adding it after @LangSeqNum does not
            ' matter because binding is by name.
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Single-item form. The owner and item are both passed so the procedure can match within that
    ''' owner.
    ''' </summary>
    Public Function PaperSearchOne4ItemReturn(ByVal asWHOwnerCode As String, ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "PaperSearchOne4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Takes the same inputs as PaperSearchOne4ItemReturn, sent to the lot procedure.
    ''' </summary>
    Public Function PaperSearchLot4ItemReturn(ByVal asWHOwnerCode As String, ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "PaperSearchLot4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Item list form for returns. It is filtered by company, owner and language only.
    ''' </summary>
    Public Function ItemSearch4ItemReturn(ByVal asWHOwnerCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemSearch4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Item single-lookup form, with an owner code of up to 10 characters and an item number of up
    ''' to 20.
    ''' </summary>
    Public Function ItemSearchOne4ItemReturn(ByVal asWHOwnerCode As String, ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemSearchOne4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Item lot form, with the same four parameters as the One form.
    ''' </summary>
    Public Function ItemSearchLot4ItemReturn(ByVal asWHOwnerCode As String, ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemSearchLot4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Customer-item list form. Like the other list forms, it takes no item number.
    ''' </summary>
    Public Function CustItemSearch4ItemReturn(ByVal asWHOwnerCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "CustItemSearch4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Customer-item single-lookup form.
    ''' </summary>
    Public Function CustItemSearchOne4ItemReturn(ByVal asWHOwnerCode As String, ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "CustItemSearchOne4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Customer-item lot form, the last of the nine item-return builders.
    ''' </summary>
    Public Function CustItemSearchLot4ItemReturn(ByVal asWHOwnerCode As String, ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "CustItemSearchLot4ItemReturn"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Passes neither a company code nor an owner. The procedure receives only the PM number, up to
    ''' 15 characters, and the language number.
    ''' </summary>
    Public Function SchReferencePMDet(ByVal asPMNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "SchReferencePMDet"

        With loCommand.Parameters
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Builds the void call for one movement number. Nothing changes in the database until the
    ''' caller executes the command.
    ''' </summary>
    Public Function ItemMovementVoid(ByVal asITMONum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemMovementVoid"

        With loCommand.Parameters
            .Add("@ITMONum", SqlDbType.VarChar, 15).Value = asITMONum
            ' ActionBy takes the current Login.UserID. No company code or language number is
            ' passed.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCommand
    End Function
    Public Function PaperSearch4PMDet(Optional ByVal asPurchaseTypeCode As String = "") As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "PaperSearch4PMDet"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = asPurchaseTypeCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Single-item form, with the same company and language inputs plus an item number of up to 20
    ''' characters.
    ''' </summary>
    Public Function PaperSearchOne4PMDet(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "PaperSearchOne4PMDet"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Looks up one label by form, instance and control name, which are the only key values sent.
    ''' No company or language is passed.
    ''' </summary>
    Public Function CtrlLblGetOne(ByVal asFormName As String, ByVal asInstanceName As String, ByVal asCtrlName As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "CtrlLblGetOne"

        With loCommand.Parameters
            ' The sizes are 50, 30 and 50 characters. Longer names are cut when sent, so two names
            ' that match in their first 50 characters reach the procedure as the same value.
            .Add("@FormName", SqlDbType.VarChar, 50).Value = asFormName
            .Add("@InstanceName", SqlDbType.VarChar, 30).Value = asInstanceName
            .Add("@CtrlName", SqlDbType.VarChar, 50).Value = asCtrlName
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Builds the label update and, while building it, appends a delete and an insert for the same
    ''' control to NonListCtrl.txt. The file is written even if the returned command is never
    ''' executed or later fails.
    ''' </summary>
    Public Function CtrlLblUpd(ByVal asFormName As String, ByVal asInstanceName As String, ByVal asCtrlName As String, _
                                ByVal asText1 As String, ByVal asText2 As String, ByVal asText3 As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "CtrlLblUpd"

        With loCommand.Parameters
            .Add("@FormName", SqlDbType.VarChar, 50).Value = asFormName
            .Add("@InstanceName", SqlDbType.VarChar, 30).Value = asInstanceName
            .Add("@CtrlName", SqlDbType.VarChar, 50).Value = asCtrlName
            ' The three texts are NVarChar, so Unicode captions are sent intact. Each is capped at
            ' 1000 characters when sent.
            .Add("@Text1", SqlDbType.NVarChar, 1000).Value = asText1
            .Add("@Text2", SqlDbType.NVarChar, 1000).Value = asText2
            .Add("@Text3", SqlDbType.NVarChar, 1000).Value = asText3
        End With

        ' The path is rebuilt from Application.StartupPath on every call, so the file sits in the
        ' application's startup folder and the append needs write access there.
        Dim lsLogFilePath As String = System.IO.Path.Combine(Application.StartupPath, "NonListCtrl.txt")
        Dim lsLogMsg As String
        ' Every value has each single quote doubled before it goes into a quoted literal. The
        ' delete matches the same three key values as the insert below, so replaying the file
        ' leaves one row for the control instead of adding another.
        lsLogMsg = String.Format("delete from [CtrlLbl] where [CTLB_FormName]='{0}' and [CTLB_InstanceName]='{1}' and CTLB_CtrlName='{2}';", Replace(asFormName, "'", "''"), Replace(asInstanceName, "'", "''"), Replace(asCtrlName, "'", "''"))
        LogEx.AppendInfoFile(lsLogFilePath, lsLogMsg)
        ' Worked example of the quoting: a caption Don't Save is written into the script as
        ' N'Don''t Save'. The insert names every column explicitly, so the script only replays
        ' against a CtrlLbl table that still has these columns.
        lsLogMsg = String.Format("insert into [CtrlLbl]([CTLB_FormName],[CTLB_InstanceName],[CTLB_CtrlName],[CTLB_Text_1],[CTLB_Text_2],[CTLB_Text_3],[CTLB_RowVersion]) select '{0}','{1}','{2}',N'{3}',N'{4}',N'{5}',null;", Replace(asFormName, "'", "''"), Replace(asInstanceName, "'", "''"), Replace(asCtrlName, "'", "''"), Replace(asText1, "'", "''"), Replace(asText2, "'", "''"), Replace(asText3, "'", "''"))
        ' The insert is appended right after its delete, so each control's lines appear in the
        ' file in delete-then-insert order. Its texts are written in full, without the
        ' 1000-character cap that applies to the parameters.
        LogEx.AppendInfoFile(lsLogFilePath, lsLogMsg)

        ' The caller gets an unexecuted command, but both log lines have already been appended by
        ' this point.
        Return loCommand
    End Function
    ''' <summary>
    ''' The customer code is added before the company code, which is harmless because binding is by
    ''' name. Both are capped at 10 characters.
    ''' </summary>
    Public Function CustItemSearch4PMDet(ByVal asCustCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "CustItemSearch4PMDet"

        With loCommand.Parameters
            .Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Single-item form for a customer, with the company, customer, item and language all passed.
    ''' </summary>
    Public Function CustItemSearchOne4PMDet(ByVal asCustCode As String, ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "CustItemSearchOne4PMDet"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Takes no arguments. Its results depend only on the company code and language number read
    ''' when it is built.
    ''' </summary>
    Public Function ItemSearch4PMDet() As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemSearch4PMDet"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Single-item form with the same inputs as PaperSearchOne4PMDet, sent to the item procedure.
    ''' </summary>
    Public Function ItemSearchOne4PMDet(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand

        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemSearchOne4PMDet"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCommand
    End Function
End Module
End Namespace
