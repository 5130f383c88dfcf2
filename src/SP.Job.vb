' Builds ready-to-run SqlCommand objects for stored procedures covering job searches, paper
' allocation, paper cutting and several combo-list lookups. Each function creates a new command,
' marks it as a stored procedure call and fills its parameters from its arguments, from named
' DataRowView columns, or from the shared CompanyCode, LangSeqNum and UserID values as they stand
' when the function runs. No command is given a connection or executed here. The caller assigns
' the connection and any transaction, sets parameters left without a value, executes, and then
' reads the output or input-output parameters. Nothing is kept between calls except those shared
' values.
Namespace Library
Partial Public Module SP


#Region " JOMasterSearchInComplete "
	''' <summary>
	''' Its only input is the language sequence number, read from LangSeqNum at the moment this
	''' function runs, so a later change to LangSeqNum does not affect a command already built.
	''' </summary>
	Public Function JOMasterSearchInComplete() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOMasterSearchInComplete"

			With .Parameters
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		' The command is returned with no connection, so the caller must assign Connection, and
		' Transaction when one is open, before executing it, and is responsible for disposing it.
		Return loCmd
	End Function
#End Region


#Region " JOMasterSearchOne "
	''' <summary>
	''' The six Boolean flags become bit parameters in signature order, so callers pass them
	''' positionally as draft, post, close, amend, delete, void; swapping two still compiles because
	''' all are Boolean.
	''' </summary>
	Public Function JOMasterSearchOne( _
				ByVal abIsDraft As Boolean, _
				ByVal abIsPost As Boolean, _
				ByVal abIsClose As Boolean, _
				ByVal abIsAmend As Boolean, _
				ByVal abIsDelete As Boolean, _
				ByVal abIsVoid As Boolean) As SqlClient.SqlCommand

		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOMasterSearchOne"

			With .Parameters
				' @PrintNum gets no value here; the caller sets
				' loCmd.Parameters("@PrintNum").Value before each execution, which lets one
				' command object be run for several print numbers while the other parameters stay
				' fixed.
				.Add("@PrintNum", SqlDbType.VarChar, 15)
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
				.Add("@IsPost", SqlDbType.Bit).Value = abIsPost
				.Add("@IsClose", SqlDbType.Bit).Value = abIsClose
				.Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
				.Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
				.Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region


#Region " SchDateRangeListCombo "

	''' <summary>
	''' Sends no parameters, so none of the shared company, language or user values reach this
	''' procedure; PaperBrandSearch and RetToVenActionListCombo below are built the same way.
	''' </summary>
	Public Function SchDateRangeListCombo() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "SchDateRangeListCombo"
		End With
		Return loCmd
	End Function

#End Region

#Region " PaperBrandSearch "

	Public Function PaperBrandSearch() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "PaperBrandSearch"
		End With
		Return loCmd
	End Function

#End Region

#Region " PaperBrandSearchOne "

	Public Function PaperBrandSearchOne() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "PaperBrandSearchOne"

			With .Parameters
				' @Code is left without a value and must be assigned by the caller before
				' execution; its declared size of 10 caps the text sent.
				.Add("@Code", SqlDbType.VarChar, 10)
			End With
		End With
		Return loCmd
	End Function

#End Region

#Region " RetToVenActionListCombo "

	Public Function RetToVenActionListCombo() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RetToVenActionListCombo"
		End With
		Return loCmd
	End Function

#End Region

#Region " WarehouseListComboByCompany "
	''' <summary>
	''' Unlike most builders here, the company code comes from the argument rather than the shared
	''' CompanyCode, so a caller can ask for a company other than the current one.
	''' </summary>
	Public Function WarehouseListComboByCompany(ByVal asCompanyCode As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "WarehouseListComboByCompany"

			With .Parameters
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " PaperMasterGetOne4CPD "
	Public Function PaperMasterGetOne4CPD(ByVal asItemNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "PaperMasterGetOne4CPD"

			With .Parameters
				' Item numbers are declared as 20-character varchar, matching @ItemNum in
				' PapAlloSave and the size forced on the item number parameter in GetNewIP.
				.Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region


#Region " PMMasterClone"

	Public Function PMMasterClone( _
				 ByVal asPMNum As String, _
				 ByVal asPrintNum As String) As SqlClient.SqlCommand

		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "PMMasterClone"

			With .Parameters
				.Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
				' The lookup by name works only after the Add on the line above. Setting
				' InputOutput is what makes the procedure's write to @PMNum visible to the caller.
				.Item("@PMNum").Direction = ParameterDirection.InputOutput
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region


#Region " PMMasterCKClone"

	''' <summary>
	''' Builds exactly the same parameter set as PMMasterClone and differs only in the procedure it
	''' names.
	''' </summary>
	Public Function PMMasterCKClone( _
				 ByVal asPMNum As String, _
				 ByVal asPrintNum As String) As SqlClient.SqlCommand

		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "PMMasterCKClone"

			With .Parameters
				.Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
				.Item("@PMNum").Direction = ParameterDirection.InputOutput
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " PMMasterCKCheck "

	Public Function PMMasterCKCheck(ByVal asPrintNum As String) As SqlClient.SqlCommand

		Dim loCmd As New SqlClient.SqlCommand
		Dim loPrm As SqlClient.SqlParameter

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "PMMasterCKCheck"

			With .Parameters
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				' @Count is output-only and carries no value in. The caller reads it from
				' loCmd.Parameters("@Count").Value after ExecuteNonQuery, or after closing the
				' reader if ExecuteReader was used, because output parameters are filled only
				' then.
				loPrm = New SqlClient.SqlParameter("@Count", SqlDbType.Int)
				loPrm.Direction = ParameterDirection.Output
				.Add(loPrm)
			End With
		End With

		Return loCmd

	End Function

#End Region


#Region " PapAlloCheckRowVersoin "
	''' <summary>
	''' Sends the allocation number and row version taken from the PA_PANum and PA_RowVersion
	''' columns. The version is typed as Timestamp, the eight-byte binary rowversion type, so the
	''' column must still hold the byte array read from the database.
	''' </summary>
	Public Function PapAlloCheckRowVersoin(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "PapAlloCheckRowVersion"

			With .Parameters
				.Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
				.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PA_RowVersion")
			End With
		End With
		Return loCmd
	End Function
#End Region


#Region " JOMasterSearch4MIM1 "
	Public Function JOMasterSearch4MIM1() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOMasterSearch4MIM1"

			With .Parameters
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region


#Region " JOMasterSearchOne4MIM1 "
	Public Function JOMasterSearchOne4MIM1() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOMasterSearchOne4MIM1"

			With .Parameters
				' As in JOMasterSearchOne, the caller assigns @PrintNum before executing.
				.Add("@PrintNum", SqlDbType.VarChar, 15)
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region


#Region " JOMasterSearch4MIM2 "
	Public Function JOMasterSearch4MIM2() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOMasterSearch4MIM2"

			With .Parameters
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region


#Region " JOMasterSearchOne4MIM2 "
	Public Function JOMasterSearchOne4MIM2() As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOMasterSearchOne4MIM2"

			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15)
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region


#Region " ItemSearch "
	Public Function ItemSearch(Optional ByVal asPurchaseTypeCode As String = "") As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "ItemSearch"

			With .Parameters
				.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
				.Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = asPurchaseTypeCode
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " CompanyParGetOne "
    Public Function CompanyParGetOne(ByVal asCode As String, ByVal asCompanyCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CompanyParGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 30).Value = asCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                .Add("@Value", SqlDbType.NVarChar, 100)
                .Item("@Value").Direction = ParameterDirection.Output
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PurchaseOwnerListComboByCompany "
    Public Function PurchaseOwnerListComboByCompany() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PurchaseOwnerListComboByCompany"

            With .Parameters
                ' These two values are read through Login explicitly, whereas the other builders
                ' use the unqualified CompanyCode and LangSeqNum names.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " CutPapNotifyLot"

    ''' <summary>
    ''' With no As clause the function returns Object, so callers cast the result to SqlCommand. The
    ''' name-and-value Add overload infers each SqlDbType from the value's .NET type: the quantity
    ''' strings go out as Unicode text, and the row values take whatever type their columns hold.
    ''' </summary>
    Public Function CutPapNotifyLot(ByVal aoDRV As DataRowView, ByVal OldIP As String, ByVal NewItemNum As String, ByVal outQty As String, ByVal inQty As String)
        Dim loCmd As New SqlClient.SqlCommand
        Dim loPrm As SqlClient.SqlParameter

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPapNotifyLot"

            With .Parameters
                .Add("@ItemNum", OldIP)
                .Add("@NewItemNum", NewItemNum)
                .Add("@PANum", aoDRV("PA_PANum"))
                .Add("@OutQty", outQty)
                .Add("@InQty", inQty)
                .Add("@PrintNum", aoDRV("PMM_PrintNum"))
                .Add("@ActionBy", UserID)
                ' The company is sent as @Company, not @CompanyCode as elsewhere in these
                ' builders.
                .Add("@Company", CompanyCode)
                ' @EffectsRows is an output integer filled by the procedure and readable only once
                ' execution has completed.
                loPrm = New SqlClient.SqlParameter("@EffectsRows", SqlDbType.Int)
                loPrm.Direction = ParameterDirection.Output
                .Add(loPrm)
            End With
        End With

        Return loCmd

    End Function
#End Region

#Region " CutPapNotifyPO"

    Public Function CutPapNotifyPO(ByVal aoDRV As DataRowView, ByVal OldIP As String, ByVal NewItemNum As String, ByVal outQty As String, ByVal inQty As String)
        Dim loCmd As New SqlClient.SqlCommand
        Dim loPrm As SqlClient.SqlParameter

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CutPapNotifyPO"

            With .Parameters
                .Add("@ItemNum", OldIP)
                .Add("@NewItemNum", NewItemNum)
                .Add("@PANum", aoDRV("PA_PANum"))
                .Add("@OutQty", outQty)
                .Add("@InQty", inQty)
                .Add("@PrintNum", aoDRV("PMM_PrintNum"))
                .Add("@ActionBy", UserID)
                .Add("@Company", CompanyCode)
                loPrm = New SqlClient.SqlParameter("@OutCPNICode", SqlDbType.VarChar, 20)
                loPrm.Direction = ParameterDirection.Output
                .Add(loPrm)
            End With
        End With

        Return loCmd

    End Function
#End Region

#Region " GetNewIP "
    ''' <summary>
    ''' Height and width come from the arguments, and the form code is fixed. Every other attribute
    ''' is copied from the PAPM_ columns of the row, so the row must carry all those columns or the
    ''' DataRowView indexer throws.
    ''' </summary>
    Public Function GetNewIP(ByVal OldIP As String, ByVal NewHeight As String, ByVal NewWidth As String, ByVal aoDRV As DataRowView)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetNewIP"

            With .Parameters
                ' After execution, the caller reads back whatever the procedure writes to this
                ' same parameter.
                .Add("@OldIP", OldIP)
                ' This InputOutput string is sized to the 20-character item number used elsewhere
                ' in this file, so the returned item number is not sized from the text passed in.
                .Item("@OldIP").Direction = ParameterDirection.InputOutput
                .Item("@OldIP").Size = 20
                .Add("@Height", NewHeight)
                .Add("@Width", NewWidth)
                .Add("@ActionBy", UserID)
                .Add("@DimHeight", aoDRV("PAPM_DimHeight"))
                ' SHEET is sent as the form code regardless of any value in the row.
                .Add("@PapFormCode", "SHEET")
                .Add("@StockUOM", aoDRV("PAPM_StockUOMCode"))
                .Add("@IsSuspend", aoDRV("PAPM_IsSuspend"))
                .Add("@PapTypeCode", aoDRV("PAPM_PapTypeCode"))
                .Add("@DimUOMCode", aoDRV("PAPM_DimUOMCode"))
                .Add("@Weight", aoDRV("PAPM_Weight"))
                .Add("@WeightUOMCode", aoDRV("PAPM_WeightUOMCode"))
                .Add("@Thickness", aoDRV("PAPM_Thickness"))
                .Add("@ThicknessUOMCode", aoDRV("PAPM_ThicknessUOMCode"))
                .Add("@PapBrandCode", aoDRV("PAPM_PapBrandCode"))
                .Add("@PapOriginCode", aoDRV("PAPM_PapOriginCode"))
                .Add("@Name1", aoDRV("PAPM_Name_1"))
                .Add("@Name2", aoDRV("PAPM_Name_2"))
                .Add("@Name3", aoDRV("PAPM_Name_3"))
                .Add("@PapAC1Code", aoDRV("PAPM_PapAC1Code"))
                .Add("@PapAC2Code", aoDRV("PAPM_PapAC2Code"))
                .Add("@PapAC3Code", aoDRV("PAPM_PapAC3Code"))
                .Add("@OtherName", aoDRV("PAPM_OtherName"))
            End With
        End With

        Return loCmd
    End Function
#End Region

#Region " PapAllo2Lot "

    ''' <summary>
    ''' Sends only the allocation number from PA_PANum and the acting user. Like the other PapAllo2
    ''' builders, it returns Object.
    ''' </summary>
    Public Function PapAllo2Lot(ByVal aoDRV As DataRowView)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAllo2Lot"

            With .Parameters
                .Add("@PANum", aoDRV("PA_PANum"))
                .Add("@ActionBy", UserID)

            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PapAllo2PO "

    ''' <summary>
    ''' Uses the same two parameters as PapAllo2Lot and differs only in the procedure named.
    ''' </summary>
    Public Function PapAllo2PO(ByVal aoDRV As DataRowView)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAllo2PO"

            With .Parameters
                .Add("@PANum", aoDRV("PA_PANum"))
                .Add("@ActionBy", UserID)
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PapAllo2PR "
    Public Function PapAllo2PR(ByVal aoDRV As DataRowView, _
                          ByVal asPurchaseTypeCode As String, _
                           ByVal asItemNum As String, _
                           ByVal asUOMCode As String, _
                           ByVal asPRQty As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAllo2PR"

            With .Parameters
                .Add("@PANum", aoDRV("PA_PANum"))
                .Add("@PRNum", DBNull.Value)
                .Add("@OrderDate", DBNull.Value)
                .Add("@PurchaseType", asPurchaseTypeCode)
                .Add("@PMNum", aoDRV("PA_PMNum"))
                .Add("@PMLineNum", aoDRV("PA_PMLineNum"))
                .Add("@PrintNum", aoDRV("PMM_PrintNum"))
                .Add("@SONum", aoDRV("JOM_SONum"))
                .Add("@ItemNum", asItemNum)
                .Add("@UOMCode", asUOMCode)
                .Add("@PRQty", asPRQty)
                .Add("@DateOfUsage", aoDRV("PMD_DateOfUsage"))
                ' The employee code is read from Login, while the acting user comes from the
                ' shared UserID.
                .Add("@EmplCode", Login.EmplCode)
                .Add("@ActionBy", UserID)
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PapAllo2Abort "
    Public Function PapAllo2Abort(ByVal aoDRV As DataRowView)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAllo2Abort"

            With .Parameters
                .Add("@PANum", aoDRV("PA_PANum"))
                .Add("@ActionBy", UserID)
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PA_RowVersion")
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' The version arrives as Object, so any value is accepted at compile time; it must be the
    ''' binary row version or execution fails when the value is converted to Timestamp.
    ''' </summary>
    Public Function PapAllo2Abort(ByVal asPANum As String, ByVal asRowVersion As Object)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAllo2Abort"

            With .Parameters
                .Add("@PANum", asPANum)
                .Add("@ActionBy", UserID)
                .Add("@RowVersion", SqlDbType.Timestamp).Value = asRowVersion
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PapAlloApprove "

    ''' <summary>
    ''' Every value here is typed and sized explicitly, unlike the inferred parameters of the
    ''' PapAllo2 builders, and the row version is sent so the procedure has the version the caller
    ''' read.
    ''' </summary>
    Public Function PapAlloApprove(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloApprove"

            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                .Add("@PurchaserCode", SqlDbType.VarChar, 10).Value = aoDRV("PA_PurchaserCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PA_RowVersion")
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PapAlloApprove4Batch "

    Public Function PapAlloApprove4Batch(ByVal asPANum As String, ByVal asPurchaser As String, ByVal asRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloApprove4Batch"

            With .Parameters
                .Add("@PANumList", SqlDbType.VarChar, 8000).Value = asPANum
                .Add("@PurchaserCode", SqlDbType.VarChar, 10).Value = asPurchaser
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = asRowVersion
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PapAlloInput "
    ''' <summary>
    ''' Builds a lookup from an allocation number passed as a string, with no row version involved.
    ''' </summary>
    Public Function PapAlloInput(ByVal asPANum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloInput"

            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = asPANum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region " PapAlloSave "
    ''' <summary>
    ''' Copies the PA_ columns of the row into typed parameters, together with the acting user and
    ''' the row version. Each column value must be convertible to its parameter's SqlDbType, and
    ''' DBNull passes through as SQL NULL.
    ''' </summary>
    Public Function PapAlloSave(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloSave"

            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                .Add("@PurchaserCode", SqlDbType.VarChar, 10).Value = aoDRV("PA_PurchaserCode")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("PA_ItemNum")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PA_UOMCode")
                .Add("@PRQty", SqlDbType.Decimal, 9).Value = aoDRV("PA_PRQty")
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PA_PurchaseTypeCode")
                .Add("@IsConfirmAbort", SqlDbType.Bit, 2).Value = aoDRV("PA_IsConfirmAbort")
                .Add("@IsPending", SqlDbType.Bit, 2).Value = aoDRV("PA_IsPending")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("PA_Remark")
                .Add("@Remark4Void", SqlDbType.NVarChar, 500).Value = aoDRV("PA_Remark4Void")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PA_RowVersion")
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PapCutSave "
    ''' <summary>
    ''' IsCut and the four measurements arrive as strings and are converted to bit and decimal when
    ''' the command executes. They must hold text those types accept, such as True or False for
    ''' IsCut and a number like 12.5 for the sizes, or execution fails.
    ''' </summary>
    Public Function PapCutSave(ByVal aoDRV As DataRowView, ByVal IsCut As String, ByVal CutHeight As String, ByVal CutWidth As String, ByVal CutInQty As String, ByVal CutOutQty As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapCutSave"

            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                .Add("@IsCut", SqlDbType.Bit, 2).Value = IsCut
                .Add("@CutHeight", SqlDbType.Decimal, 9).Value = CutHeight
                .Add("@CutWidth", SqlDbType.Decimal, 9).Value = CutWidth
                .Add("@CutInQty", SqlDbType.Decimal, 9).Value = CutInQty
                .Add("@CutOutQty", SqlDbType.Decimal, 9).Value = CutOutQty
            End With
        End With
        Return loCmd
    End Function
#End Region
End Module
End Namespace
