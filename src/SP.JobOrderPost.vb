' Builds SqlCommand objects for stored procedures covering reorder lists, combo-box lookups,
' purchase-material lists, job order and PM deletion, posting and approval, status checks, and
' copying a job order into a sales order. Every function creates a new command with
' CommandType.StoredProcedure, whose CommandText equals the function's own name, and fills
' parameters from its arguments, from data rows, and from the shared Login state (CompanyCode,
' LangSeqNum, UserID). No function assigns a connection or transaction or executes anything, so
' the caller must attach those, run the command and dispose of it. In the transfer region, @SONum,
' @LineNum and @BookLineNum are InputOutput on the master, detail and book savers and plain inputs
' on the savers below them, so their values must be read back after each execution and passed down
' the chain.
Namespace Library
Partial Public Module SP

#Region "Reorder List"
    ''' <summary>
    ''' Turns a filter button key into a lead-time code before building the command. "1WEEK",
    ''' "2WEEK" and "3WEEK" give 1, 2 and 3, and "1MONTH" gives 4, so the code counts weeks. "ALL"
    ''' and any unrecognised key give -1, so a mistyped key silently lists everything.
    ''' </summary>
    Function ReOrderList4Paper(ByVal asButtonGroup As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection
        Dim iLeadTime As Integer

        Select Case asButtonGroup
            Case "ALL"
                iLeadTime = -1
            Case "1WEEK"
                iLeadTime = 1
            Case "2WEEK"
                iLeadTime = 2
            Case "3WEEK"
                iLeadTime = 3
            Case "1MONTH"
                iLeadTime = 4
            ' The Else branch makes -1 the fallback, so a new button key needs its own Case here
            ' or it behaves like "ALL".
            Case Else
                iLeadTime = -1
        End Select

        ' The command has no connection yet; the caller attaches one before executing it.
        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "ReOrderList4Paper"
        oParam = oSQLCmd.Parameters
        with oParam
            ' Login.CompanyCode and Login.LangSeqNum are read now, when the command is built, so
            ' Login must already be filled in.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            ' SmallInt easily holds the range -1 to 4 produced above.
            .Add("@LeadTime", SqlDbType.SmallInt).Value = iLeadTime
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        end With
        Return oSQLCmd
    End Function
    
    ''' <summary>
    ''' Uses the same key-to-lead-time mapping as ReOrderList4Paper, for example "3WEEK" gives 3 and
    ''' anything unknown gives -1. A change to one mapping should be made in the other too, or the
    ''' two lists will filter differently for the same button.
    ''' </summary>
    Function ReOrderList4Item(ByVal asButtonGroup As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection
        Dim iLeadTime As Integer

        Select Case asButtonGroup
        Case "ALL"
            iLeadTime = -1
        Case "1WEEK"
            iLeadTime = 1
        Case "2WEEK"
            iLeadTime = 2
        Case "3WEEK"
            iLeadTime = 3
        Case "1MONTH"
            iLeadTime = 4
        Case Else
            iLeadTime = -1
        End Select

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "ReOrderList4Item"
        oParam = oSQLCmd.Parameters
        with oParam
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LeadTime", SqlDbType.SmallInt).Value = iLeadTime
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
        Return oSQLCmd
    End Function
#End Region

#Region "Common List"
    ''' <summary>
    ''' Takes no parameters; the empty With block adds nothing, so the procedure runs with only its
    ''' own defaults.
    ''' </summary>
    Function CustProfileListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "CustProfileListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function

    Function ProofInInfoListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "ProofInInfoListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function

    Function UOMListCombo(ByVal asUOMType As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "UOMListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
            ' Leaving the parameter out is different from sending NULL: an omitted parameter takes
            ' the procedure's default, while "" is explicitly sent as DBNull.
            If asUOMType <> "ALL" Then
                ' IIf evaluates both branches before choosing, which is harmless here because both
                ' are plain values.
                .Add("@Type", SqlDbType.VarChar, 10).Value = IIf(asUOMType = "", DBNull.Value, asUOMType)
            End If
        End With
        Return oSQLCmd
    End Function

    Function UpQtyListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "UpQtyListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' An empty material type code is sent as DBNull rather than as "", so the procedure receives
    ''' NULL for "no type".
    ''' </summary>
    Function UOMListCombo4StockUOM(ByVal asMatTypeCode As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "UOMListCombo4StockUOM"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMatTypeCode = "", DBNull.Value, asMatTypeCode)
        End With
        Return oSQLCmd
    End Function

    Function BindTypeListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "BindTypeListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' Never touches Parameters, which has the same effect as the empty With blocks in the other
    ''' parameterless builders.
    ''' </summary>
    Function BindStyleListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "BindStyleListCombo"
        Return oSQLCmd
    End Function

    Function BookPartListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "BookPartListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' Calls a separate procedure from BookPartListCombo, so any filtering difference lives in the
    ''' database, not here.
    ''' </summary>
    Function BookPartListComboNoSuspend() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "BookPartListComboNoSuspend"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function

    Function WorkCentreTypeListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "WorkCentreTypeListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function
#End Region

#Region "PM"

    ''' <summary>
    ''' Passes every filter straight through with no empty-to-null conversion, unlike UOMListCombo.
    ''' SqlClient binds stored procedure parameters by name, so the order they are added does not
    ''' have to match the argument order.
    ''' </summary>
    Function PMList4Paper(ByVal asStatusCode As String, ByVal asPrintNum As String, ByVal asPrintName As String _
                        , ByVal asPMNum As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String _
                        , ByVal asPMCreatorName As String, ByVal asPurchaserName As String, ByVal abIsPending As Boolean) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PMList4Paper"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            ' The date filters arrive as strings and are assigned to DateTime parameters, so they
            ' are converted only when the command executes.
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
            .Add("@PMCreatorName", SqlDbType.NVarChar, 50).Value = asPMCreatorName
            .Add("@PurchaserName", SqlDbType.NVarChar, 50).Value = asPurchaserName
            ' The Boolean pending flag is sent as a Bit, so True is sent as 1 and False as 0.
            .Add("@IsPending", SqlDbType.Bit, 2).Value = abIsPending
        End With
        Return oSQLCmd
    End Function

#End Region


#Region "Job Order Routing"
    Function JORoutingTypeGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JORoutingTypeGetAll"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        End With
        Return oSQLCmd
    End Function

#End Region


#Region "Forme Type List"
    ''' <summary>
    ''' Parameterless lookup that follows the same build pattern as the other combo builders.
    ''' </summary>
    Function FormeTypeListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "FormeTypeListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function
#End Region
#Region "Makeup List"
    ''' <summary>
    ''' Both filter arguments are sent unchanged, so Nothing or "" reach the procedure as given
    ''' rather than being turned into DBNull.
    ''' </summary>
    Function MakeupListCombo(ByVal makeupType As String, ByVal bookPartType As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "MakeupListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@MakeupType", SqlDbType.VarChar, 10).Value = makeupType
            .Add("@BookPartType", SqlDbType.VarChar, 10).Value = bookPartType
        End With
        Return oSQLCmd
    End Function
#End Region

#Region "Makeup Text List"
    ''' <summary>
    ''' Parameterless lookup; the empty With block adds nothing.
    ''' </summary>
    Function MakeupTextListCombo() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "MakeupTextListCombo"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function


#End Region

#Region "Message Board"
    ''' <summary>
    ''' Parameterless command for the message board texts.
    ''' </summary>
    Function MsgTextGetAll() As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "MsgTextGetAll"
        oParam = oSQLCmd.Parameters
        With oParam
        End With
        Return oSQLCmd
    End Function
#End Region

#Region " JOMaster "

    Function JOMasterDel(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JOMasterDel"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function


    ''' <summary>
    ''' The line number arrives as a string but goes into an Int parameter, so it is converted when
    ''' the command executes. A non-numeric string fails at that point, not here.
    ''' </summary>
    Function JODetDel(ByVal asPrintNum As String _
                        , ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JODetDel"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LineNum", SqlDbType.Int).Value = asLineNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' Same shape as JODetDel: print number, line number converted to Int at execution, and the
    ''' acting user from Login.
    ''' </summary>
    Function JOISDel(ByVal asPrintNum As String _
                        , ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JOISDel"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LineNum", SqlDbType.Int).Value = asLineNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' Same shape as JODetDel and JOISDel, aimed at a routing line.
    ''' </summary>
    Function JORoutingDel(ByVal asPrintNum As String _
                            , ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JORoutingDel"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LineNum", SqlDbType.Int).Value = asLineNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function


#End Region

#Region " PMMaster "
    Function PMMasterDel(ByVal asPMNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PMMasterDel"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' As PMDetDel's sibling builders do, the string line number is converted to Int only when the
    ''' command executes.
    ''' </summary>
    Function PMDetDel(ByVal asPMNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PMDetDel"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@LineNum", SqlDbType.Int).Value = asLineNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function

#End Region

#Region " JOMaster "

    Function JOMasterPost(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JOMasterPost"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function
#End Region


#Region " Check SO "
    Function checkSONumStatus(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "checkSONumStatus"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        End With
        Return oSQLCmd
    End Function
#End Region

#Region " Check JO "
    Function checkJONumStatus(ByVal soNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "checkJONumStatus"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@SONum", SqlDbType.VarChar, 15).Value = soNum
        End With
        Return oSQLCmd
    End Function
#End Region

#Region " Check have JO "
    Function checkHaveJOStatus(ByVal soNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "checkHaveJOStatus"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@SONum", SqlDbType.VarChar, 15).Value = soNum
        End With
        Return oSQLCmd
    End Function
#End Region


#Region "Transfer JO to SO"
    Function SOMasterFJOSave(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "SOMasterFJOSave"
        oParam = oSQLCmd.Parameters
        With oParam
            ' The output number can be up to 30 characters; a longer value coming back is cut to
            ' the parameter's Size.
            .Add("@SONum", SqlDbType.VarChar, 30).Value = ""
            .Item("@SONum").Direction = ParameterDirection.InputOutput
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
            .Add("@AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_AltPrintName")
            .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SalesmanCode")
            .Add("@CSCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CSCode")
            .Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CustCode")
            .Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PriceTermCode")
            .Add("@PapSource", SqlDbType.NVarChar, 20).Value = aoDRV("JOM_PapSource")
        End With
        Return oSQLCmd
    End Function


    Function SODetFJOSave(ByVal aoDRV As DataRowView, ByVal jodDRV As DataRowView, ByVal asSoNum As String, ByVal asPrintNum As String) As SqlClient.SqlCommand

        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "SODetFJOSave"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@SONum", SqlDbType.VarChar, 30).Value = asSoNum
            .Add("@LineNum", SqlDbType.Int).Value = 0
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
            .Add("@AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_AltPrintName")
            .Add("@BindTypeCode", SqlDbType.VarChar, 10).Value = jodDRV("JOD_BindTypeCode")
            .Add("@ProofInInfoCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_ProofInInfoCode")
        End With
        Return oSQLCmd
    End Function


    Function SODetBookFJODSave(ByVal aoDRV As DataRowView, ByVal jodDRV As DataRowView, ByVal asLineNum As String, ByVal asSoNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "SODetBookFJODSave"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@SONum", SqlDbType.VarChar, 30).Value = asSoNum
            ' asLineNum is a string here and is converted to Int when the command runs, so the
            ' value read from SODetFJOSave's @LineNum can be passed in as text.
            .Add("@LineNum", SqlDbType.Int).Value = asLineNum
            .Add("@BookLineNum", SqlDbType.Int).Value = 0
            .Item("@BookLineNum").Direction = ParameterDirection.InputOutput
            .Add("@BookTitle", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
            .Add("@DimHeight", SqlDbType.Decimal, 9).Value = jodDRV("JOD_DimHeight")
            .Add("@DimWidth", SqlDbType.Decimal, 9).Value = jodDRV("JOD_DimWidth")
            .Add("@UOMCode", SqlDbType.VarChar, 10).Value = jodDRV("JOD_DimUOMCode")
            .Add("@SigQty", SqlDbType.Int).Value = jodDRV("JOD_SigCount")
            .Add("@BindTypeCode", SqlDbType.VarChar, 10).Value = jodDRV("JOD_BindTypeCode")
            ' The sales order's expected ex-factory date is filled from the job order's expected
            ' delivery date column.
            .Add("@ExpectedExFacDate", SqlDbType.DateTime).Value = jodDRV("JOD_ExpectedDeliDate")
            .Add("@PrintQty", SqlDbType.Int).Value = jodDRV("JOD_PrintQty")
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' Last step of the copy: saves one book part per call, keyed by the sales order number, line
    ''' number and book line number returned by the earlier steps. Unlike the other savers it takes
    ''' a DataRow, not a DataRowView. The six colour quantities and the machine type are copied one
    ''' to one from JOIS_ columns.
    ''' </summary>
    Function SODetBookPartFJOISSave(ByVal joisDRV As DataRow, ByVal LineNum As String, ByVal BookLineNum As String, ByVal asSoNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "SODetBookPartFJOISSave"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@SONum", SqlDbType.VarChar, 30).Value = asSoNum
            .Add("@LineNum", SqlDbType.Int).Value = LineNum
            .Add("@BookLineNum", SqlDbType.Int).Value = BookLineNum
            .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = joisDRV("JOIS_BookPartCode")
            .Add("@ColorPosCQty", SqlDbType.Int).Value = joisDRV("JOIS_ColorPosCQty")
            .Add("@ColorNegCQty", SqlDbType.Int).Value = joisDRV("JOIS_ColorNegCQty")
            .Add("@ColorPosSQty", SqlDbType.Int).Value = joisDRV("JOIS_ColorPosSQty")
            .Add("@ColorNegSQty", SqlDbType.Int).Value = joisDRV("JOIS_ColorNegSQty")
            .Add("@ColorPosVQty", SqlDbType.Int).Value = joisDRV("JOIS_ColorPosVQty")
            .Add("@ColorNegVQty", SqlDbType.Int).Value = joisDRV("JOIS_ColorNegVQty")
            ' @PPQty is filled from the JOIS_FoldPP column, not from a column with a matching
            ' name.
            .Add("@PPQty", SqlDbType.Int).Value = joisDRV("JOIS_FoldPP")
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = joisDRV("JOIS_MachineTypeCode")
        End With
        Return oSQLCmd
    End Function

    Function JOMasterSONumUpdate(ByVal PrintNum As String, ByVal SONum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JOMasterSONumUpdate"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
            .Add("@SONum", SqlDbType.VarChar, 30).Value = SONum
        End With
        Return oSQLCmd
    End Function
#End Region

#Region "Check Amend Reason"
    ''' <summary>
    ''' Sends only the print number; what the procedure reports about amend reasons is read by the
    ''' caller.
    ''' </summary>
    Function JOMasterCheckAmendReason(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JOMasterCheckAmendReason"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        End With
        Return oSQLCmd
    End Function
#End Region


#Region " PMMaster "
    Function PMMasterPost(ByVal asPMNum As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PMMasterPost"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' Sends the caller's action string unchanged alongside the PM number and the current user.
    ''' SqlParameter cuts a value longer than Size when the command is sent, so an action over 20
    ''' characters reaches the procedure shortened.
    ''' </summary>
    Function PMMasterApprove(ByVal asPMNum As String, ByVal asAction As String) As SqlClient.SqlCommand
        Dim oSQLCmd As SqlClient.SqlCommand
        Dim oParam As SqlClient.SqlParameterCollection

        oSQLCmd = New SqlClient.SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PMMasterApprove"
        oParam = oSQLCmd.Parameters
        With oParam
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@Action", SqlDbType.VarChar, 20).Value = asAction
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return oSQLCmd
    End Function

#End Region

End Module
End Namespace
