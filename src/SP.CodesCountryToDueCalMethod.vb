' Builds ready-to-run SqlCommand objects for the stored procedures that list, fetch, save and
' delete rows in simple code tables such as countries, currencies, districts and departments. Each
' function only creates a command, sets it to call a stored procedure by name and fills its
' parameters; it attaches no connection or transaction and runs nothing. The caller owns the
' returned command and must set its Connection before executing it. Delete and save commands stamp
' the acting user from UserID at build time. Save commands take every field from a DataRowView.
' CustGroupSave also adds CompanyCode.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region "Country"

	''' <summary>
	''' Returns a command with no parameters, so the caller only needs to attach a connection and
	''' read the result set, for example with ExecuteReader or a data adapter.
	''' </summary>
	Public Function CountryList() As SqlCommand
		Dim loCmd As New SqlCommand

		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "CountryList"

		Return loCmd

	End Function

	''' <summary>
	''' Identifies the row by code alone and adds the acting user. No RowVersion is sent, so this
	''' command carries no version for the procedure to compare.
	''' </summary>
	Public Function CountryDel(ByVal asCode As String) As SqlCommand
		Dim loCmd As New SqlCommand
		Dim loPrm As SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "CountryDel"

		loPrm = loCmd.Parameters
		' A VarChar parameter with Size 10 sends at most 10 characters: a 12-character code
		' "ABCDEFGHIJKL" reaches the procedure as "ABCDEFGHIJ", so longer codes silently match a
		' different key.
		loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
		' UserID is read once, here, so the command keeps the user in effect when it was built
		' even if UserID changes before execution.
		loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

		Return loCmd
	End Function

	Public Function CountrySave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
		Dim loCmd As New SqlCommand
		Dim loPrm As SqlParameterCollection

		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "CountrySave"
		loPrm = loCmd.Parameters
		' The DataRowView indexer throws if the row has no column with this name. A DBNull value
		' in the row is passed through as SQL NULL.
		loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
		' NVarChar with Size 50 sends at most 50 characters, so a 60-character description arrives
		' cut to its first 50.
		loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
		loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
		loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
		loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
		' Passes the RowVersion value the row was loaded with, unchanged, as a timestamp
		' parameter. Whatever version check the procedure makes therefore compares against what
		' the caller read, not against a fresh value.
		loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
		loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
		' The save mode string is forwarded as given. How each value is handled is decided by the
		' procedure, not here.
		loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

		Return loCmd

	End Function
#End Region

#Region "InvoiceType"

    ''' <summary>
    ''' Same parameter layout as CountrySave. Only the procedure name differs, so the row must carry
    ''' the same column names: Code, Desc_1..Desc_3, IsSuspend, RowVersion.
    ''' </summary>
    Public Function InvoiceTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "InvoiceTypeSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        ' The Bit parameter expects a Boolean (or DBNull) from the row's IsSuspend column.
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function
#End Region

#Region "SalesOffice"

    ''' <summary>
    ''' Same layout as CountrySave, aimed at the SalesOfficeSave procedure. Any column added to the
    ''' table must be added here and in the procedure together.
    ''' </summary>
    Public Function SalesOfficeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SalesOfficeSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function
#End Region

#Region "SalesGroup"

    ''' <summary>
    ''' Same layout as CountrySave, aimed at the SalesGroupSave procedure.
    ''' </summary>
    Public Function SalesGroupSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SalesGroupSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function
#End Region

#Region "ProductType"

    ''' <summary>
    ''' Same layout as CountrySave, aimed at the ProductTypeSave procedure.
    ''' </summary>
    Public Function ProductTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductTypeSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function
#End Region

    Public Function CountryGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CountryGetOne"

        loPrm = loCmd.Parameters
        ' If asCode is Nothing, the parameter's Value is left unset rather than DBNull.Value, and
        ' SqlClient then treats it as not supplied when the command runs. Pass DBNull.Value to
        ' send NULL.
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        Return loCmd
    End Function

#Region "CreditLine"


    ''' <summary>
    ''' Parameterless list command for the credit line table, built the same way as CountryList.
    ''' </summary>
    Public Function CreditLineList() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CreditLineList"

        Return loCmd

    End Function

    ''' <summary>
    ''' Deletes one credit line by code and records the acting user taken from UserID.
    ''' </summary>
    Public Function CreditLineDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CreditLineDel"

        loPrm = loCmd.Parameters
        ' Codes longer than 10 characters are cut to 10 when sent, as with every @Code parameter
        ' in this module.
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

        Return loCmd
    End Function

    ''' <summary>
    ''' Same row-to-parameter mapping as CountrySave, with the same Code, Desc_1..Desc_3, IsSuspend
    ''' and RowVersion columns required in the row.
    ''' </summary>
    Public Function CreditLineSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CreditLineSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        ' The version read with the row goes back with the save, so a row reloaded after another
        ' save carries the newer value.
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function

    ''' <summary>
    ''' Single-row fetch by code, with no user parameter, matching CountryGetOne.
    ''' </summary>
    Public Function CreditLineGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CreditLineGetOne"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        Return loCmd
    End Function
#End Region

#Region "Currency"

    ''' <summary>
    ''' The Currency region is the first with the full set of list, delete, save and get-one
    ''' builders.
    ''' </summary>
    Public Function CurrencyList() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CurrencyList"

        Return loCmd

    End Function

    ''' <summary>
    ''' Delete by code. Because only code and user are sent, the caller must pick the right row
    ''' before calling.
    ''' </summary>
    Public Function CurrencyDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CurrencyDel"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

        Return loCmd
    End Function

    ''' <summary>
    ''' Same layout as CountrySave. The row's IsSuspend and RowVersion columns must exist even for
    ''' new rows, or the indexer throws.
    ''' </summary>
    Public Function CurrencySave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CurrencySave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function

    ''' <summary>
    ''' Fetches one currency by code.
    ''' </summary>
    Public Function CurrencyGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CurrencyGetOne"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        Return loCmd
    End Function

#End Region

#Region "CustGroup"

    ''' <summary>
    ''' Parameterless list command. Any filtering by company, if there is any, happens inside the
    ''' procedure, since nothing is passed here.
    ''' </summary>
    Public Function CustGroupList() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustGroupList"

        Return loCmd

    End Function

    ''' <summary>
    ''' Deletes by code only. Unlike the save below, no company code is sent.
    ''' </summary>
    Public Function CustGroupDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustGroupDel"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

        Return loCmd
    End Function

    Public Function CustGroupSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustGroupSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        ' CompanyCode comes from the value in scope when the command is built, not from the row,
        ' so the row needs no company column.
        loPrm.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function

    ''' <summary>
    ''' Fetches one customer group by code. No company code is sent with it.
    ''' </summary>
    Public Function CustGroupGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustGroupGetOne"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        Return loCmd
    End Function

#End Region

#Region "Department"

    ''' <summary>
    ''' Parameterless list command for departments.
    ''' </summary>
    Public Function DepartmentList() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DepartmentList"

        Return loCmd

    End Function

    ''' <summary>
    ''' Deletes one department by code, stamped with the current UserID.
    ''' </summary>
    Public Function DepartmentDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DepartmentDel"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

        Return loCmd
    End Function

    ''' <summary>
    ''' Same layout as CountrySave for the DepartmentSave procedure.
    ''' </summary>
    Public Function DepartmentSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DepartmentSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function

    ''' <summary>
    ''' Fetches one department by code.
    ''' </summary>
    Public Function DepartmentGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DepartmentGetOne"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        Return loCmd
    End Function

#End Region

#Region "DischargePort"

    ''' <summary>
    ''' Parameterless list command for discharge ports.
    ''' </summary>
    Public Function DischargePortList() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DischargePortList"

        Return loCmd

    End Function

    ''' <summary>
    ''' Deletes one discharge port by code, stamped with the current UserID.
    ''' </summary>
    Public Function DischargePortDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DischargePortDel"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

        Return loCmd
    End Function

    ''' <summary>
    ''' Same layout as CountrySave for the DischargePortSave procedure.
    ''' </summary>
    Public Function DischargePortSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DischargePortSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function

    ''' <summary>
    ''' Fetches one discharge port by code.
    ''' </summary>
    Public Function DischargePortGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DischargePortGetOne"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        Return loCmd
    End Function

#End Region

#Region "District"

    ''' <summary>
    ''' Parameterless list command for districts.
    ''' </summary>
    Public Function DistrictList() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DistrictList"

        Return loCmd

    End Function

    ''' <summary>
    ''' Deletes one district by code, stamped with the current UserID.
    ''' </summary>
    Public Function DistrictDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DistrictDel"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

        Return loCmd
    End Function

    ''' <summary>
    ''' Same layout as CountrySave for the DistrictSave procedure.
    ''' </summary>
    Public Function DistrictSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DistrictSave"
        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
        loPrm.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
        loPrm.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
        loPrm.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
        loPrm.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
        loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPrm.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loCmd

    End Function

    ''' <summary>
    ''' Fetches one district by code.
    ''' </summary>
    Public Function DistrictGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DistrictGetOne"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        Return loCmd
    End Function

#End Region

#Region "DueCalMethod"

    ''' <summary>
    ''' The DueCalMethod region provides only list and delete builders. No save or get-one command
    ''' is built here for it.
    ''' </summary>
    Public Function DueCalMethodList() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DueCalMethodList"

        Return loCmd

    End Function

    ''' <summary>
    ''' Deletes one due calculation method by code and records the acting user. A code over 10
    ''' characters is cut to 10 before it reaches the procedure.
    ''' </summary>
    Public Function DueCalMethodDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DueCalMethodDel"

        loPrm = loCmd.Parameters
        loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

        Return loCmd
    End Function

#End Region

End Module
End Namespace
