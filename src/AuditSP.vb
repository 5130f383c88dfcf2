Imports System.Data.SqlClient

Namespace Library
''' <summary>
''' Every function returns a new, unexecuted SqlCommand that calls the stored procedure of the same
''' name with the given keys. No connection, transaction or timeout is set here. The caller must
''' attach an open connection before executing or filling, and owns disposal of the command. Nothing
''' is cached, so two callers never share one command or its parameters. The timeout stays at the
''' SqlCommand default of 30 seconds unless the caller raises it.
''' </summary>
Public Module AuditSP

#Region "Audit Log"
    ''' <summary>
    ''' Add(name, value) takes the SQL type from the .NET value. A String goes as NVarChar sized to
    ''' its own length, so "C001" is sent as NVarChar(4), with no truncation and no trimming. If the
    ''' key is Nothing, SqlClient leaves the parameter out of the call. The procedure's default then
    ''' applies, or execution fails if the procedure has no default; DBNull.Value is what sends an
    ''' actual NULL. The same applies to every builder that uses this two-argument form.
    ''' </summary>
    Public Function AccountGetAuditData(ByVal asCode As String) As SqlCommand
        ' Each call builds a separate command, so reading the history of two account codes takes
        ' two calls and yields two commands, each with its own single @Code parameter and no link
        ' between them.
        Dim lcmdInsert As New SqlCommand

        ' Left at its default of Text, the name would run as a plain batch, and the @Code value
        ' would not reach the procedure as its argument. StoredProcedure makes SqlClient send a
        ' procedure call with named arguments. Setting this before or after CommandText makes no
        ' difference, since both are read only when the command runs.
        lcmdInsert.CommandType = CommandType.StoredProcedure
        ' With CommandType.StoredProcedure, CommandText must be the bare procedure name. A
        ' procedure renamed or missing on the server fails only when the command runs, not when it
        ' is built.
        lcmdInsert.CommandText = "AccountGetAuditData"

        ' For a procedure call, SqlClient passes each parameter by its name, not its position.
        ' @Code must therefore equal a parameter the procedure declares. A name the procedure does
        ' not declare makes execution fail on the server.
        With lcmdInsert.Parameters
            ' The SqlParameter that Add returns is not kept, because nothing more is set on it.
            ' Its Direction stays Input, so the procedure's return value is never read back into
            ' this command. The String becomes the parameter's Value, and strings cannot change,
            ' so a later reassignment of the caller's variable does not reach this parameter.
            .Add("@Code", asCode)
        End With

        ' The parameter stays attached after return. A caller can assign a new Value to
        ' Parameters("@Code") and run the same command again instead of building a new one.
        Return lcmdInsert
    End Function
    Public Function AddressGetAuditData(ByVal asAddrCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        ' Whether the server matches this name regardless of letter case depends on the database
        ' collation, so the spelling here should be kept exactly as the procedure is declared.
        lcmdInsert.CommandText = "AddressGetAuditData"

        With lcmdInsert.Parameters
            .Add("@AddrCode", asAddrCode)
        End With

        Return lcmdInsert
    End Function
    Public Function AddressTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "AddressTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The ID is sent as NVarChar text even if the procedure declares it numeric. Text that is not
    ''' a number then fails at execution, not here.
    ''' </summary>
    Public Function AlertMsgInGetAuditData(ByVal asID As String) As SqlCommand
        ' The In and Out alert builders take the same kind of key. A caller chooses which alert
        ' history it reads by choosing the function; there is no argument for the direction.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "AlertMsgInGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ID", asID)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' As with AlertMsgInGetAuditData, the ID is sent as text and converted only on the server.
    ''' </summary>
    Public Function AlertMsgOutGetAuditData(ByVal asID As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        ' The procedure name is the only line that differs from AlertMsgInGetAuditData; the
        ' parameter name and how it is sent are the same.
        lcmdInsert.CommandText = "AlertMsgOutGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ID", asID)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' Nothing checks the code before the command is returned. A code that matches no record still
    ''' yields a valid command, and any problem with the key shows up only when the command runs.
    ''' </summary>
    Public Function AreaGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "AreaGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function BackGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "BackGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function BindMachineGetAuditData(ByVal asMachineID As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "BindMachineGetAuditData"

        ' The With block reads lcmdInsert.Parameters once, and each .Add inside it goes into that
        ' one collection belonging to this command.
        With lcmdInsert.Parameters
            .Add("@MachineID", asMachineID)
        End With

        Return lcmdInsert
    End Function
    Public Function BindTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "BindTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function BookPartGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "BookPartGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The code goes in as given and its letter case is not changed. Whether "ab" and "AB" select
    ''' the same row is decided on the server, not by this builder.
    ''' </summary>
    Public Function BookTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "BookTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' An unqualified procedure name such as this one is resolved when the command runs. SQL Server
    ''' looks in the caller's default schema first and then in dbo.
    ''' </summary>
    Public Function BoxTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "BoxTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function CaseBoundGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CaseBoundGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' ChargeGetAuditData and ChargeTypeGetAuditData look alike but call different procedures. A
    ''' charge code passed to the type builder is sent unchanged, and only the server can reject it.
    ''' </summary>
    Public Function ChargeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ChargeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' No length is set on the parameter, so a charge type code of any length is sent as written.
    ''' </summary>
    Public Function ChargeTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ChargeTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function CItemTypeCodeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CItemTypeCodeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' ColorGetAuditData uses the spelling Color, while the ColourSep builders use Colour.
    ''' CommandText must match each procedure's name exactly as it is spelled on the server.
    ''' </summary>
    Public Function ColorGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ColorGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function ColourSepInstGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ColourSepInstGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The request code is passed through without conversion; its type is inferred from the String
    ''' value.
    ''' </summary>
    Public Function ColourSepReqGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ColourSepReqGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The code reaches the server as NVarChar text, with no size set by this builder.
    ''' </summary>
    Public Function ColourSepTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ColourSepTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' No module-level field is read or written here. The returned command depends only on the
    ''' argument, so the same code always builds an equal command.
    ''' </summary>
    Public Function CompanyGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CompanyGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' Whatever characters the code contains, it travels as a parameter value and is never spliced
    ''' into CommandText. It therefore reaches the procedure as data, not as part of the SQL
    ''' statement.
    ''' </summary>
    Public Function ConditionOperatorGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ConditionOperatorGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A correction type code is the only key. It goes out untyped, like the country and currency
    ''' codes that follow.
    ''' </summary>
    Public Function CorrectionTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CorrectionTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' Building the command sends nothing over the network and opens no connection. All server work
    ''' happens later, when the caller runs the command.
    ''' </summary>
    Public Function CountryGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CountryGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The key is a String, so even a purely numeric code such as "100" is sent as text, not as a
    ''' number.
    ''' </summary>
    Public Function CreditLineGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CreditLineGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function CurrencyGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CurrencyGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The history is for one customer and address pair, so both keys must be given. If either is
    ''' Nothing, that parameter is left out of the call.
    ''' </summary>
    Public Function CustAddrGetAuditData(ByVal asCustCode As String, ByVal asAddrID As String) As SqlCommand
        ' The two keys are separate parameters bound by name, so their order in the collection
        ' does not matter. Swapping the arguments at the call site, however, sends a customer code
        ' as @AddrID.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CustAddrGetAuditData"

        With lcmdInsert.Parameters
            .Add("@CustCode", asCustCode)
            .Add("@AddrID", asAddrID)
        End With

        Return lcmdInsert
    End Function
    Public Function CustGroupGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CustGroupGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function CustItemMasterGetAuditData(ByVal asItemNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CustItemMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ItemNum", asItemNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' CustProfileGetAuditData sends its code untyped and uncut. PotentialGetAuditData and the
    ''' PotentialCustProfile invoice builder cap their keys at VarChar(10).
    ''' </summary>
    Public Function CustProfileGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CustProfileGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The key is sent untyped, so it has no length cap, unlike the VarChar(15) key in
    ''' CutPaperMasterGetAuditData.
    ''' </summary>
    Public Function CutPaperGetAuditData(ByVal asCPNum As String) As SqlCommand
        ' Because the type is NVarChar, characters outside the server's single-byte code page
        ' arrive unchanged here, which the VarChar(15) builder cannot promise.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CutPaperGetAuditData"

        With lcmdInsert.Parameters
            .Add("@CPNum", asCPNum)
        End With

        Return lcmdInsert
    End Function
    Public Function DepartmentGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DepartmentGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function DischargePortGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DischargePortGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The procedure name is a literal, so the same procedure is called whatever code the caller
    ''' passes.
    ''' </summary>
    Public Function DistrictGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DistrictGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The method code is sent in full as NVarChar, with no check that it belongs to any list.
    ''' </summary>
    Public Function DueCalMethodGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DueCalMethodGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function EmployeeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "EmployeeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The command is returned unexecuted, so the caller decides whether to read it with a data
    ''' reader or fill a table from it.
    ''' </summary>
    Public Function EmployeeTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "EmployeeTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The ends type code is sent as given, with its length taken from the value itself.
    ''' </summary>
    Public Function EndsTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "EndsTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' All three keys must be supplied to pick one rate. The effective date travels as text, not as
    ''' a date. If the procedure declares it as a date type, SQL Server converts it using the
    ''' session's date format, so an ambiguous form such as 03/04 can read either way.
    ''' </summary>
    Public Function ExchRateGetAuditData(ByVal asCurrCode As String, ByVal asBaseCurrCode As String, ByVal asEffectDate As String) As SqlCommand
        ' All three arguments are Strings. A caller that holds a Date must turn it into text
        ' first, and the form of that text decides how the server reads it.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ExchRateGetAuditData"

        With lcmdInsert.Parameters
            .Add("@CurrCode", asCurrCode)
            ' The base currency is bound by name as @BaseCurrCode, so passing the two currency
            ' codes in the wrong order at the call site reverses the pair the procedure receives.
            .Add("@BaseCurrCode", asBaseCurrCode)
            ' This is the only date key in the module, and it is passed as a String with an
            ' inferred NVarChar type.
            .Add("@EffectDate", asEffectDate)
        End With

        Return lcmdInsert
    End Function
    Public Function ExportTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ExportTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The ID is passed as a String and sent as inferred NVarChar.
    ''' </summary>
    Public Function ExtraPaperRollGetAuditData(ByVal asID As String) As SqlCommand
        ' ExtraPaperRoll and ExtraPaperSheet builders both send @ID, while
        ' ExtraPaperSheetTypeGetAuditData sends @Code.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ExtraPaperRollGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ID", asID)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The sheet ID is text, so "5" and "05" are different values here. Whether they match the same
    ''' row is left to the server.
    ''' </summary>
    Public Function ExtraPaperSheetGetAuditData(ByVal asID As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ExtraPaperSheetGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ID", asID)
        End With

        Return lcmdInsert
    End Function
    Public Function ExtraPaperSheetTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ExtraPaperSheetTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function FailReasonGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FailReasonGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The film type code goes through unchanged, with no size or type set explicitly.
    ''' </summary>
    Public Function FilmTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FilmTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function ChequeInfoGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ChequeInfoGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function FinishingGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FinishingGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function FormeSupplimentGetAuditData(ByVal asFRMSNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FormeSupplimentGetAuditData"

        With lcmdInsert.Parameters
            .Add("@FRMSNum", asFRMSNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A forme type code is the only key; it reaches the procedure as NVarChar.
    ''' </summary>
    Public Function FormeTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FormeTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The forwarder code is passed through untouched; nothing pads, trims or changes its case.
    ''' </summary>
    Public Function FreightForwarderGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FreightForwarderGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The ID is passed as a String and sent as inferred NVarChar.
    ''' </summary>
    Public Function FunctionGroupGetAuditData(ByVal asID As String) As SqlCommand
        ' This procedure is separate from FunctionGroupGetAuditData4FinishedProduct, which sends
        ' @FPSB_Num as NVarChar(50) instead of @ID.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FunctionGroupGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ID", asID)
        End With

        Return lcmdInsert
    End Function
    Public Function GlueTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "GlueTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function GRNMasterGetAuditData(ByVal asGRNNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "GRNMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@GRNNum", asGRNNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The ID is passed as a String and sent as inferred NVarChar.
    ''' </summary>
    Public Function HolidayCalendarGetAuditData(ByVal asID As String) As SqlCommand
        ' The ID is text even if it looks numeric. "7" and "07" are different strings, and only
        ' the server decides whether both match one row.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "HolidayCalendarGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ID", asID)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The inventory type code is sent as NVarChar, its size inferred from the value.
    ''' </summary>
    Public Function InventTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "InventTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The code is sent untyped and uncut. An 11-character code therefore reaches this procedure
    ''' whole and reaches PaperAC1GetAuditData as its first 10 characters.
    ''' </summary>
    Public Function ItemAC1GetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemAC1GetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The same contrast holds for ItemAC2 and PaperAC2: that builder caps the code at VarChar(10),
    ''' while this one sends it whole.
    ''' </summary>
    Public Function ItemAC2GetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemAC2GetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' As with the other ItemAC builders, no size is set, so the code's full length reaches
    ''' ItemAC3GetAuditData.
    ''' </summary>
    Public Function ItemAC3GetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemAC3GetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function ItemAdjustmentGetAuditData(ByVal asITMAdjNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemAdjustmentGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ITMAdjNum", asITMAdjNum)
        End With

        Return lcmdInsert
    End Function
    Public Function ItemBrandGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemBrandGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The line number is sent as text here, unlike JOGuideDetGetAuditData, which sends an Integer.
    ''' If the procedure declares it numeric, the server converts it, and text that is not a number
    ''' fails only when the command runs.
    ''' </summary>
    Public Function ItemByVendorGetAuditData(ByVal asItemNum As String, ByVal asLineNum As String) As SqlCommand
        ' A line number such as "10" is sent as two NVarChar characters. Nothing here parses it,
        ' so text with a letter in it is sent just as readily.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemByVendorGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ItemNum", asItemNum)
            .Add("@LineNum", asLineNum)
        End With

        Return lcmdInsert
    End Function
    Public Function ItemChangeTypeGetAuditData(ByVal asITCTNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemChangeTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ITCTNum", asITCTNum)
        End With

        Return lcmdInsert
    End Function
    Public Function ItemLotSplitMasterGetAuditData(ByVal asILSNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemLotSplitMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ILSNum", asILSNum)
        End With

        Return lcmdInsert
    End Function

    ''' <summary>
    ''' ItemMaster, ItemMovement and ItemReserve builders each take one number and send it under
    ''' their own parameter name, with no cap.
    ''' </summary>
    Public Function ItemMasterGetAuditData(ByVal asItemNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ItemNum", asItemNum)
        End With

        Return lcmdInsert
    End Function
    Public Function ItemMovementGetAuditData(ByVal asITMONum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemMovementGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ITMONum", asITMONum)
        End With

        Return lcmdInsert
    End Function
    Public Function ItemReserveGetAuditData(ByVal asITRSNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemReserveGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ITRSNum", asITRSNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The return number and line number together identify one detail line; the line number travels
    ''' as text.
    ''' </summary>
    Public Function ItemReturnDetGetAuditData(ByVal asITRNum As String, ByVal asLineNum As String) As SqlCommand
        ' ItemReturnMasterGetAuditData takes only @ITRNum. This builder adds @LineNum, so the same
        ' return number can appear with several line values.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemReturnDetGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ITRNum", asITRNum)
            .Add("@LineNum", asLineNum)
        End With

        Return lcmdInsert
    End Function
    Public Function ItemReturnMasterGetAuditData(ByVal asITRNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemReturnMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ITRNum", asITRNum)
        End With

        Return lcmdInsert
    End Function
    Public Function ItemTypeCodeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemTypeCodeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The guide number plus an Integer line number select one detail row.
    ''' </summary>
    Public Function JOGuideDetGetAuditData(ByVal asJOGNum As String, ByVal aiLineNum As Integer) As SqlCommand
        ' Unlike the other detail builders, this one takes the line number as an Integer. A caller
        ' holding text must convert it first, for example with CInt, which throws on text that is
        ' not a number. Passing Nothing for an Integer argument in VB gives 0, so 0 is what would
        ' be sent.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JOGuideDetGetAuditData"

        With lcmdInsert.Parameters
            .Add("@JOGNum", asJOGNum)
            ' VB converts an Integer to Object as a widening step but to SqlDbType only as a
            ' narrowing one. This call therefore binds to Add(String, Object), and aiLineNum is
            ' sent as an Int value, not read as a type code.
            .Add("@LineNum", aiLineNum)
        End With

        Return lcmdInsert
    End Function
    Public Function JOGuideMasterGetAuditData(ByVal asJOGNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JOGuideMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@JOGNum", asJOGNum)
        End With

        Return lcmdInsert
    End Function
    Public Function JOMasterGetAuditData(ByVal asPrintNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JOMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PrintNum", asPrintNum)
        End With

        Return lcmdInsert
    End Function
    Public Function SalesOrderFileGetAuditData(ByVal PrintNo As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SalesOrderFileGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PrintNo", PrintNo)
        End With

        Return lcmdInsert
    End Function
    Public Function PurchaseBoxAndCardGetAuditData(ByVal PurNo As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PurchaseBoxAndCardGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PurNo", PurNo)
        End With

        Return lcmdInsert
    End Function

    ''' <summary>
    ''' The print number and version together select one amended job order. The version is sent as
    ''' text, not as a number.
    ''' </summary>
    Public Function JOMaster4AmendGetAuditData(ByVal asPrintNum As String, ByVal asVersionNum As String) As SqlCommand
        ' For example, print number "P1" with version "3" builds @PrintNum = "P1" and @VersionNum
        ' = "3", both as NVarChar. JOMasterGetAuditData takes the print number alone.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JOMaster4AmendGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PrintNum", asPrintNum)
            .Add("@VersionNum", asVersionNum)
        End With

        Return lcmdInsert
    End Function
    Public Function JOQualityCertGetAuditData(ByVal asJOQCNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JOQualityCertGetAuditData"

        With lcmdInsert.Parameters
            .Add("@JOQCNum", asJOQCNum)
        End With

        Return lcmdInsert
    End Function
    Public Function JOSampleBorrowGetAuditData(ByVal asJOSBNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JOSampleBorrowGetAuditData"

        With lcmdInsert.Parameters
            .Add("@JOSBNum", asJOSBNum)
        End With

        Return lcmdInsert
    End Function
    Public Function LangTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "LangTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A loading port code is sent untyped, under the same name as in DischargePortGetAuditData.
    ''' </summary>
    Public Function LoadingPortGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "LoadingPortGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The machine type code reaches the procedure as NVarChar text, unchanged.
    ''' </summary>
    Public Function MachineTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "MachineTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function MaintScheduleGetAuditData(ByVal asMSNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "MaintScheduleGetAuditData"

        With lcmdInsert.Parameters
            .Add("@MSNum", asMSNum)
        End With

        Return lcmdInsert
    End Function
    Public Function MAIssueMasterGetAuditData(ByVal asMINum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "MAIssueMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@MINum", asMINum)
        End With

        Return lcmdInsert
    End Function
    Public Function MatAlloGetAuditData(ByVal asMANum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "MatAlloGetAuditData"

        With lcmdInsert.Parameters
            .Add("@MANum", asMANum)
        End With

        Return lcmdInsert
    End Function
    Public Function MaterialSourceGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "MaterialSourceGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The material type code is sent as NVarChar, with its size inferred from its own length.
    ''' </summary>
    Public Function MatTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "MatTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The notch bound code goes through unchanged, as in the other bound builders.
    ''' </summary>
    Public Function NotchBoundGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "NotchBoundGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function OSDeliveryMasterGetAuditData(ByVal asOSDNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSDeliveryMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@OSDNum", asOSDNum)
        End With

        Return lcmdInsert
    End Function
    Public Function OSGrnMasterGetAuditData(ByVal asOSGRNNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSGrnMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@OSGRNNum", asOSGRNNum)
        End With

        Return lcmdInsert
    End Function
    Public Function OSMasterGetAuditData(ByVal asOSNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@OSNum", asOSNum)
        End With

        Return lcmdInsert
    End Function
    Public Function PackingUnitGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PackingUnitGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A pallet location code is sent as given, with no length or format check.
    ''' </summary>
    Public Function PalletLocationGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PalletLocationGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PalletTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PalletTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' Apart from the procedure name, this builder sends exactly what PalletTypeGetAuditData sends
    ''' for the same code.
    ''' </summary>
    Public Function PalletTypeNegGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PalletTypeNegGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PapAlloGetAuditData(ByVal asPANum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PapAlloGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PANum", asPANum)
        End With

        Return lcmdInsert
    End Function
    Public Function PaperBackGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperBackGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PaperBrandGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperBrandGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' This takes the same two keys as ItemByVendorGetAuditData, and the line number is likewise
    ''' sent as text.
    ''' </summary>
    Public Function PaperByVendorGetAuditData(ByVal asItemNum As String, ByVal asLineNum As String) As SqlCommand
        ' For example, item "X" with line "2" and item "X" with line "02" are sent as different
        ' text. Whether both select one row is left to the procedure.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperByVendorGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ItemNum", asItemNum)
            .Add("@LineNum", asLineNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The paper form code is sent in full as NVarChar.
    ''' </summary>
    Public Function PaperFormGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperFormGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PaperGrainGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperGrainGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PaperMasterGetAuditData(ByVal asItemNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ItemNum", asItemNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The standard size code is sent untyped; whatever text the caller holds reaches the procedure
    ''' as it is.
    ''' </summary>
    Public Function PaperSizeStdGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperSizeStdGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PaperSourceGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperSourceGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A paper type code is the only key, sent as NVarChar.
    ''' </summary>
    Public Function PaperTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PayTermGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PayTermGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PMMasterGetAuditData(ByVal asPMNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PMMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PMNum", asPMNum)
        End With

        Return lcmdInsert
    End Function
    Public Function POMasterGetAuditData(ByVal asPONum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "POMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PONum", asPONum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The order number and version together select one amended purchase order. The version travels
    ''' as inferred NVarChar text.
    ''' </summary>
    Public Function POMaster4AmendGetAuditData(ByVal asPONum As String, ByVal asVersionNum As String) As SqlCommand
        ' The version is a String, so a caller holding an Integer version must turn it into text
        ' first, for example with CStr.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "POMaster4AmendGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PONum", asPONum)
            .Add("@VersionNum", asVersionNum)
        End With

        Return lcmdInsert
    End Function
    Public Function PPLaminateGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PPLaminateGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The code is sent untyped, as in PaperSourceGetAuditData, but to a different procedure.
    ''' </summary>
    Public Function PPPaperSourceGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PPPaperSourceGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PRGetAuditData(ByVal asPRNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PRGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PRNum", asPRNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The price term code reaches the procedure as inferred NVarChar.
    ''' </summary>
    Public Function PriceTermGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PriceTermGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PrintMachineGetAuditData(ByVal asMachineID As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PrintMachineGetAuditData"

        With lcmdInsert.Parameters
            .Add("@MachineID", asMachineID)
        End With

        Return lcmdInsert
    End Function
    Public Function ProofInInfoGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ProofInInfoGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The proof type code is passed through unchanged.
    ''' </summary>
    Public Function ProofTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ProofTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PurchaseTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PurchaseTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function RetToVenReasonGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "RetToVenReasonGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function RetToWHReasonGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "RetToWHReasonGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function RoutingGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "RoutingGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The print number and line number together select one setup line. Both are sent as inferred
    ''' NVarChar.
    ''' </summary>
    Public Function RoutingSetup1GetAuditData(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlCommand
        ' The print number here is uncapped NVarChar, while JORoutingGetAuditData caps the same
        ' @PrintNum name at VarChar(15). A 16-character print number therefore reaches this
        ' procedure whole.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "RoutingSetup1GetAuditData"

        With lcmdInsert.Parameters
            .Add("@PrintNum", asPrintNum)
            .Add("@LineNum", asLineNum)
        End With

        Return lcmdInsert
    End Function
    Public Function RoutingTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "RoutingTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function RtnToVenMasterGetAuditData(ByVal asRTVNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "RtnToVenMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@RTVNum", asRTVNum)
        End With

        Return lcmdInsert
    End Function
    Public Function SContainerTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SContainerTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The pallet type code is passed through unchanged, to a procedure separate from
    ''' PalletTypeGetAuditData.
    ''' </summary>
    Public Function SPalletTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SPalletTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The special bind code is sent as NVarChar with no cap.
    ''' </summary>
    Public Function SpecialBindGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SpecialBindGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A stock take detail row is identified by three keys together. Leaving any one as Nothing
    ''' drops it from the call.
    ''' </summary>
    Public Function StockTakeDetGetAuditData(ByVal asSTNum As String, ByVal asTagNum As String, ByVal asTagAddNum As String) As SqlCommand
        ' StockTakeMasterGetAuditData takes only @STNum. This builder adds @TagNum and @TagAddNum,
        ' and all three go out as inferred NVarChar.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "StockTakeDetGetAuditData"

        With lcmdInsert.Parameters
            .Add("@STNum", asSTNum)
            .Add("@TagNum", asTagNum)
            .Add("@TagAddNum", asTagAddNum)
        End With

        Return lcmdInsert
    End Function
    Public Function StockTakeMasterGetAuditData(ByVal asSTNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "StockTakeMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@STNum", asSTNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' This is the supplier counterpart of CustAddrGetAuditData. Both the supplier code and the
    ''' address ID are required for one pair.
    ''' </summary>
    Public Function SuppAddrGetAuditData(ByVal asSuppCode As String, ByVal asAddrID As String) As SqlCommand
        ' The keys go to @SuppCode and @AddrID. The @AddrID name is shared with
        ' CustAddrGetAuditData, but the procedure called differs.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SuppAddrGetAuditData"

        With lcmdInsert.Parameters
            .Add("@SuppCode", asSuppCode)
            .Add("@AddrID", asAddrID)
        End With

        Return lcmdInsert
    End Function
    Public Function SuppGroupGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SuppGroupGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The supplier profile code is sent untyped, like CustProfileGetAuditData's code.
    ''' </summary>
    Public Function SuppProfileGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SuppProfileGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function SuppTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SuppTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function

    ''' <summary>
    ''' The L1 and L2 transport builders differ only in the procedure they name.
    ''' </summary>
    Public Function TransportTypeL1GetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "TransportTypeL1GetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The code is sent exactly as in TransportTypeL1GetAuditData, to a different procedure.
    ''' </summary>
    Public Function TransportTypeL2GetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "TransportTypeL2GetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function UnitGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UnitGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The GRN number plus line number select one detail row; the line number is sent as text.
    ''' </summary>
    Public Function UnplanGRNDetGetAuditData(ByVal asUGRNNum As String, ByVal asLineNum As String) As SqlCommand
        ' UnplanGRNMasterGetAuditData takes only @UGRNNum. This builder adds @LineNum as text.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UnplanGRNDetGetAuditData"

        With lcmdInsert.Parameters
            .Add("@UGRNNum", asUGRNNum)
            .Add("@LineNum", asLineNum)
        End With

        Return lcmdInsert
    End Function
    Public Function UnplanGRNMasterGetAuditData(ByVal asUGRNNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UnplanGRNMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@UGRNNum", asUGRNNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The issue number plus line number select one detail row; the line number is sent as text.
    ''' </summary>
    Public Function UnplanIssueDetGetAuditData(ByVal asUPINum As String, ByVal asLineNum As String) As SqlCommand
        ' For issue "U1" and line "3", the command carries @UPINum = "U1" and @LineNum = "3", each
        ' as a short NVarChar.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UnplanIssueDetGetAuditData"

        With lcmdInsert.Parameters
            .Add("@UPINum", asUPINum)
            .Add("@LineNum", asLineNum)
        End With

        Return lcmdInsert
    End Function
    Public Function UnplanIssueMasterGetAuditData(ByVal asUPINum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UnplanIssueMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@UPINum", asUPINum)
        End With

        Return lcmdInsert
    End Function
    Public Function UOMGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UOMGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The two unit codes are separate parameters. Nothing here sorts or swaps them, so the
    ''' caller's argument order is exactly what reaches the procedure.
    ''' </summary>
    Public Function UOMConvGetAuditData(ByVal asUOMCode1 As String, ByVal asUOMCode2 As String) As SqlCommand
        ' A call with "KG" then "G" sends @UOMCode1 = "KG" and @UOMCode2 = "G". Calling with "G"
        ' then "KG" builds a different request.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UOMConvGetAuditData"

        With lcmdInsert.Parameters
            .Add("@UOMCode1", asUOMCode1)
            .Add("@UOMCode2", asUOMCode2)
        End With

        Return lcmdInsert
    End Function
    Public Function UOMTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UOMTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The history is for one user and function group pair; both keys are sent as inferred
    ''' NVarChar.
    ''' </summary>
    Public Function UserFuncGrpGetAuditData(ByVal asUserCode As String, ByVal asFuncGrpID As String) As SqlCommand
        ' @FuncGrpID goes out as text here, just as FunctionGroupGetAuditData sends its @ID.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UserFuncGrpGetAuditData"

        With lcmdInsert.Parameters
            .Add("@UserCode", asUserCode)
            .Add("@FuncGrpID", asFuncGrpID)
        End With

        Return lcmdInsert
    End Function
    Public Function UserProfileGetAuditData(ByVal asUserCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "UserProfileGetAuditData"

        With lcmdInsert.Parameters
            .Add("@UserCode", asUserCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The VAT code is the only key, sent as NVarChar.
    ''' </summary>
    Public Function VATGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "VATGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function VIAGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "VIAGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' WarehouseGetAuditData and WarehousemanGetAuditData differ only in the procedure they name.
    ''' </summary>
    Public Function WarehouseGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "WarehouseGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function WarehousemanGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "WarehousemanGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function WiroBoundGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "WiroBoundGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The hole code goes through unchanged, as in WiroBoundGetAuditData.
    ''' </summary>
    Public Function WiroHoleGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "WiroHoleGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function WorkCentreGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "WorkCentreGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The work centre type code reaches its own procedure as inferred NVarChar.
    ''' </summary>
    Public Function WorkCentreTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "WorkCentreTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function AdjReasonGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "AdjReasonGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' This sends the same CPNum key as CutPaperGetAuditData, but typed as VarChar(15). A
    ''' 16-character number reaches that builder whole and reaches this one as its first 15.
    ''' </summary>
    Public Function CutPaperMasterGetAuditData(ByVal asCPNum As String) As SqlCommand
        ' A number of 15 characters or fewer is sent whole and unpadded, because VarChar, unlike
        ' Char, keeps the value's own length.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CutPaperMasterGetAuditData"

        With lcmdInsert.Parameters
            ' With an explicit VarChar size, SqlClient cuts longer values to 15 characters before
            ' sending. An 18-character number arrives as its first 15 and can match a different
            ' record. The text is also converted to the server's non-Unicode code page, so
            ' characters outside it do not arrive unchanged.
            .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' ItemShipOut and ItemShipIn builders cap their numbers at VarChar(15). A 15-character number
    ''' is sent whole, and only longer ones lose their tail.
    ''' </summary>
    Public Function ItemShipOutGetAuditData(ByVal asSOTNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemShipOutGetAuditData"

        With lcmdInsert.Parameters
            ' Ship-out numbers longer than 15 characters are cut to 15 before sending.
            .Add("@SOTNum", SqlDbType.VarChar, 15).Value = asSOTNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' Assigning .Value on the parameter that Add returns sets the key in the same statement that
    ''' declares its type and size.
    ''' </summary>
    Public Function ItemShipInGetAuditData(ByVal asSINNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemShipInGetAuditData"

        With lcmdInsert.Parameters
            ' Ship-in numbers longer than 15 characters are cut to 15 before sending.
            .Add("@SINNum", SqlDbType.VarChar, 15).Value = asSINNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' If asCode is Nothing, the explicit type does not change the result: the parameter still goes
    ''' out with no value, as in the untyped builders.
    ''' </summary>
    Public Function PaperAC1GetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperAC1GetAuditData"

        With lcmdInsert.Parameters
            ' Codes longer than 10 characters are cut to 10. ItemAC1GetAuditData sends its code
            ' untyped and uncut.
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A code of "ABCDEFGHIJKL" is sent as "ABCDEFGHIJ". Any other code that begins with those ten
    ''' characters becomes the same value here.
    ''' </summary>
    Public Function PaperAC2GetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperAC2GetAuditData"

        With lcmdInsert.Parameters
            ' Codes longer than 10 characters are cut to 10 before sending.
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' This builder caps at 10 like the other PaperAC builders, while ItemAC3GetAuditData sends its
    ''' code whole.
    ''' </summary>
    Public Function PaperAC3GetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PaperAC3GetAuditData"

        With lcmdInsert.Parameters
            ' Codes longer than 10 characters are cut to 10 before sending.
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return lcmdInsert
    End Function
    Public Function ItemSupplimentGetAuditData(ByVal asOrderNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ItemSupplimentGetAuditData"

        With lcmdInsert.Parameters
            ' Order numbers longer than 30 characters arrive as their first 30.
            .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A 30-character order number is sent whole; only the characters past the 30th are dropped.
    ''' </summary>
    Public Function FailRecordGetAuditData(ByVal asOrderNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FailRecordGetAuditData"

        With lcmdInsert.Parameters
            ' Order numbers longer than 30 characters arrive as their first 30.
            .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
        End With

        Return lcmdInsert
    End Function
    Public Function FNGGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FNGGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The message type code goes out as NVarChar, unchanged.
    ''' </summary>
    Public Function PlanningMsgTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PlanningMsgTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function ProductCategoryGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ProductCategoryGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The shift code is sent in full, its size inferred from the value.
    ''' </summary>
    Public Function ShiftGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "ShiftGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function WhiteSampleRecordGetAuditData(ByVal asWSNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "WhiteSampleRecordGetAuditData"

        With lcmdInsert.Parameters
            .Add("@WSNum", asWSNum)
        End With

        Return lcmdInsert
    End Function
    Public Function PRDCertGetAuditData(ByVal asPCNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PRDCertGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PCNum", asPCNum)
        End With

        Return lcmdInsert
    End Function
    Public Function OSOMasterGetAuditData(ByVal asOSONum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSOMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@OSONum", asOSONum)
        End With

        Return lcmdInsert
    End Function
    Public Function OSODeliveryMasterGetAuditData(ByVal asODELNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSODeliveryMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@ODELNum", asODELNum)
        End With

        Return lcmdInsert
    End Function
    Public Function OSOMADeliveryMasterGetAuditData(ByVal asOrderNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSOMADeliveryMasterGetAuditData"

        With lcmdInsert.Parameters
            ' The same @OrderNum name is used here untyped, so its length is not capped as it is
            ' in the VarChar(30) builders.
            .Add("@OrderNum", asOrderNum)
        End With

        Return lcmdInsert
    End Function
    Public Function OSOGRNMasterGetAuditData(ByVal asOGRNNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSOGRNMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@OGRNNum", asOGRNNum)
        End With

        Return lcmdInsert
    End Function
    Public Function OSOProgressMasterGetAuditData(ByVal asOPGNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSOProgressMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@OPGNum", asOPGNum)
        End With

        Return lcmdInsert
    End Function
    Public Function FinishedGoodsDeliveryGetAuditData(ByVal asFGDNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FinishedGoodsDeliveryGetAuditData"

        With lcmdInsert.Parameters
            .Add("@FGDNum", asFGDNum)
        End With

        Return lcmdInsert
    End Function
    Public Function PrePressRoutingSummMasterGetAuditData(ByVal asPPRSNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PrePressRoutingSummMasterGetAuditData"

        With lcmdInsert.Parameters
            .Add("@PPRSNum", asPPRSNum)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' Both parameters carry explicit types. Unlike JOGuideDetGetAuditData, nothing here depends on
    ''' overload resolution to send an Int.
    ''' </summary>
    Public Function JORoutingGetAuditData(ByVal asPrintNum As String, ByVal aiJORLineNum As Integer) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JORoutingGetAuditData"

        With lcmdInsert.Parameters
            ' PrintNum is cut at 15 characters; JORLineNum is sent as Int, so no text conversion
            ' happens on the server.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' VB Integer and SQL int are both 32-bit, so every value from -2147483648 to
            ' 2147483647 passes without overflow.
            .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' One schedule history entry needs all three keys together. SubPrintNum is cut at 10
    ''' characters while PrintNum keeps 15.
    ''' </summary>
    Public Function JORoutingScheduleGetAuditData(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Integer) As SqlCommand
        ' Print "P001", sub print "S1" and version 2 build three parameters typed VarChar(15),
        ' VarChar(10) and Int.
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JORoutingScheduleGetAuditData"

        With lcmdInsert.Parameters
            ' @PrintNum is capped at 15 here, matching JORoutingGetAuditData.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' A sub print number longer than 10 characters arrives as its first 10.
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
            ' The version number is sent as Int, so a value that is not a number cannot be passed
            ' here.
            .Add("@ConsolVersionNum", SqlDbType.Int).Value = aiConsolVersionNum
        End With

        Return lcmdInsert
    End Function

    Public Function JORouting4MachineGetAuditData(ByVal asJORMNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JORouting4MachineGetAuditData"

        With lcmdInsert.Parameters
            ' Numbers longer than 10 characters are cut to 10 before sending.
            .Add("@JORMNum", SqlDbType.VarChar, 10).Value = asJORMNum
        End With

        Return lcmdInsert
    End Function

    Public Function CustomerProductGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "CustomerProductGetAuditData"

        With lcmdInsert.Parameters
            ' Codes longer than 10 characters are cut to 10 before sending.
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return lcmdInsert
    End Function
    Public Function DeclarationGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DeclarationGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The packing code is sent untyped; PackingUnitGetAuditData and PackingFileListGetAuditData
    ''' call separate procedures.
    ''' </summary>
    Public Function PackingGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PackingGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The delivery code reaches the procedure as inferred NVarChar.
    ''' </summary>
    Public Function DeliveryGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DeliveryGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function BindDetailGetAuditData(ByVal asBindCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "BindDetailGetAuditData"

        With lcmdInsert.Parameters
            .Add("@BindCode", asBindCode)
        End With

        Return lcmdInsert
    End Function
    Public Function OSOReasonGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSOReasonGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function OSORemarkGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OSORemarkGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PrdCertRemarkGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PrdCertRemarkGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The delay type code is the only key, sent as NVarChar.
    ''' </summary>
    Public Function DelayTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DelayTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function PrePressFormeIssueTypeGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PrePressFormeIssueTypeGetAuditData"

        With lcmdInsert.Parameters
            .Add("@Code", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The key is sent with no size, so an order number of any length reaches the procedure whole.
    ''' </summary>
    Public Function SOMasterGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SOMasterGetAuditData"

        With lcmdInsert.Parameters
            ' The argument named asCode is sent as @SOOrderNum.
            .Add("@SOOrderNum", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The value is untyped, so its length is not capped.
    ''' </summary>
    Public Function PKJOMGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PKJOMGetAuditData"

        With lcmdInsert.Parameters
            ' The argument named asCode is sent as @PKJOM_PKNum.
            .Add("@PKJOM_PKNum", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function OverSeaDeliveryGetAuditData(ByVal OSDNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OverSeaDeliveryGetAuditData"

        With lcmdInsert.Parameters
            ' NVarChar keeps Unicode characters; values longer than 200 characters are cut to 200.
            .Add("@OSD_Num", SqlDbType.NVarChar, 200).Value = OSDNum
        End With

        Return lcmdInsert
    End Function
    Public Function SIFileGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SIFileGetAuditData"

        With lcmdInsert.Parameters
            ' The argument named asCode is sent as @SIID.
            .Add("@SIID", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The ID is sent as inferred NVarChar text, with no length cap.
    ''' </summary>
    Public Function PackingFileListGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PackingFileListGetAuditData"

        With lcmdInsert.Parameters
            ' The argument named asCode is sent as @PLF_ID.
            .Add("@PLF_ID", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The vehicle number is sent untyped and whole.
    ''' </summary>
    Public Function LargeVehicleGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "LargeVehicleGetAuditData"

        With lcmdInsert.Parameters
            ' The argument named asCode is sent as @LV_Num.
            .Add("@LV_Num", asCode)
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The key is untyped, so no truncation applies, unlike the capped builders below.
    ''' </summary>
    Public Function SIGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SIGetAuditData"

        With lcmdInsert.Parameters
            ' The argument named asCode is sent as @SINum.
            .Add("@SINum", asCode)
        End With

        Return lcmdInsert
    End Function
    Public Function SettlementMasterGetAuditData(ByVal asOrderNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SettlementMasterGetAuditData"

        With lcmdInsert.Parameters
            ' The parameter name here is @orderNum and must match the procedure's declared name.
            .Add("@orderNum", asOrderNum)
        End With

        Return lcmdInsert
    End Function

    ''' <summary>
    ''' This is the only builder here that uses a size of 12, so a 13-character code arrives as its
    ''' first 12.
    ''' </summary>
    Public Function EnclosureNoteGetAuditData(ByVal asCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "EnclosureNoteGetAuditData"

        With lcmdInsert.Parameters
            ' Codes longer than 12 characters are cut to 12 before sending.
            .Add("@Code", SqlDbType.VarChar, 12).Value = asCode
        End With

        Return lcmdInsert
    End Function
    Public Function Deliver4HKMasterGetAuditData(ByVal DHKMNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "Deliver4HKMasterGetAuditData"

        With lcmdInsert.Parameters
            ' Values longer than 30 characters are cut to 30 before sending.
            .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A 31-character number arrives as its first 30, as in Deliver4HKMasterGetAuditData.
    ''' </summary>
    Public Function Deliver4MainlandGetAuditData(ByVal DMNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "Deliver4MainlandGetAuditData"

        With lcmdInsert.Parameters
            ' Values longer than 30 characters are cut to 30 before sending.
            .Add("@DMNum", SqlDbType.VarChar, 30).Value = DMNum
        End With

        Return lcmdInsert
    End Function

    Public Function FinancialControlDeliveryGetAuditData(ByVal FCDPrintNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FinancialControlDeliveryGetAuditData"

        With lcmdInsert.Parameters
            ' The print number is cut at 30 characters here, against 10 or 15 in the job order
            ' builders.
            .Add("@FCDPrintNum", SqlDbType.VarChar, 30).Value = FCDPrintNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The argument keeps the parameter's name, PCUST_Code, without the as prefix that most
    ''' builders here use.
    ''' </summary>
    Public Function PotentialGetAuditData(ByVal PCUST_Code As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PotentialGetAuditData"

        With lcmdInsert.Parameters
            ' Codes longer than 10 characters are cut to 10 before sending.
            .Add("@PCUST_Code", SqlDbType.VarChar, 10).Value = PCUST_Code
        End With

        Return lcmdInsert
    End Function
    Public Function PackingOSOMasterGetAuditData(ByVal POSOMNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PackingOSOMasterGetAuditData"

        With lcmdInsert.Parameters
            ' Values longer than 30 characters are cut to 30 before sending.
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The cap of 30 means two order numbers that share their first 30 characters are sent as the
    ''' same value.
    ''' </summary>
    Public Function InvoiceMasterGetAuditData(ByVal asOrderNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "InvoiceMasterGetAuditData"

        With lcmdInsert.Parameters
            ' Order numbers longer than 30 characters arrive as their first 30.
            .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' A 100-character order number is sent whole here but would lose its last 70 characters in
    ''' InvoiceMasterGetAuditData.
    ''' </summary>
    Public Function DebitCreditNoteGetAuditData(ByVal asOrderNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DebitCreditNoteGetAuditData"

        With lcmdInsert.Parameters
            ' Order numbers are cut at 100 characters here, against 30 in
            ' InvoiceMasterGetAuditData.
            .Add("@OrderNum", SqlDbType.VarChar, 100).Value = asOrderNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The procedure differs from DebitCreditNoteGetAuditData, but the key is sent the same way.
    ''' </summary>
    Public Function DebitNoteGetAuditData(ByVal asOrderNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "DebitNoteGetAuditData"

        With lcmdInsert.Parameters
            ' Order numbers are cut at 100 characters, as in DebitCreditNoteGetAuditData.
            .Add("@OrderNum", SqlDbType.VarChar, 100).Value = asOrderNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' The procedure name is longer than the function-group builder's and ends in 4FinishedProduct,
    ''' so the two are separate calls on the server.
    ''' </summary>
    Public Function FunctionGroupGetAuditData4FinishedProduct(ByVal asNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand

        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "FunctionGroupGetAuditData4FinishedProduct"

        With lcmdInsert.Parameters
            ' The argument asNum is sent as @FPSB_Num; it is NVarChar, so Unicode is kept, and it
            ' is cut at 50 characters.
            .Add("@FPSB_Num", SqlDbType.NVarChar, 50).Value = asNum
        End With

        Return lcmdInsert
    End Function
    ''' <summary>
    ''' No blank lines separate the setup steps here, but their order and effect are the same as in
    ''' the other builders.
    ''' </summary>
    Public Function PotentialCustProfileInvoiceMasterGetAuditData(ByVal asPCIM_InvCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand
        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "PotentialCustProfileInvoiceMasterGetAuditData"

        With lcmdInsert.Parameters
            ' Invoice codes longer than 10 characters are cut to 10 before sending.
            .Add("@PCIM_InvCode", SqlDbType.VarChar, 10).Value = asPCIM_InvCode
        End With
        Return lcmdInsert
    End Function
    Public Function SO_ListExRateRangeGetAuditData(ByVal asEXRR_CurrCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand
        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "SO_ListExRateRangeGetAuditData"

        With lcmdInsert.Parameters
            ' The currency code is sent under the generic name @Code and cut at 10 characters.
            .Add("@Code", SqlDbType.VarChar, 10).Value = asEXRR_CurrCode
        End With
        Return lcmdInsert
    End Function
    ''' <summary>
    ''' Unlike the other builders, this one sends a code plus three Int values. Nothing here checks
    ''' ranges, so a month of 0 or 13 or any model number reaches the procedure unchanged. Int
    ''' parameters are never truncated, unlike the sized VarChar ones.
    ''' </summary>
    Public Function OfficeanddepartSALESTARGET(ByVal code As String, ByVal year_ As Integer, ByVal month_ As Integer, ByVal model As Integer) As SqlCommand
        ' The four arguments map one to one onto @Code, @year, @month and @model. The order of the
        ' Add calls does not affect binding.
        Dim lcmdInsert As New SqlCommand
        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "OfficeanddepartSALESTARGET"

        With lcmdInsert.Parameters
            ' Codes longer than 15 characters are cut to 15 before sending.
            .Add("@Code", SqlDbType.VarChar, 15).Value = code
            ' The trailing underscore in year_ and month_ exists only in the VB names; the server
            ' sees @year and @month.
            .Add("@year", SqlDbType.Int).Value = year_
            .Add("@month", SqlDbType.Int).Value = month_
            ' Because the model number is an Int, passing Nothing in VB sends 0 rather than
            ' leaving the parameter out.
            .Add("@model", SqlDbType.Int).Value = model
        End With
        Return lcmdInsert
    End Function
    Public Function JONotificationMasterGetAuditData(ByVal asPrintNum As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand
        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "JONotificationMasterGetAuditData"
        With lcmdInsert.Parameters
            ' The print number is cut at 10 characters here but at 15 in the JORouting builders. A
            ' 12-character print number reaches those procedures whole but arrives here as its
            ' first 10.
            .Add("@PrintNum", SqlDbType.VarChar, 10).Value = asPrintNum
        End With
        Return lcmdInsert
    End Function
    Public Function RoutingPriceGetAuditData(ByVal asRPCode As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand
        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "RoutingPriceGetAuditData"
        With lcmdInsert.Parameters
            ' Codes longer than 10 characters are cut to 10 before sending.
            .Add("@RP_Code", SqlDbType.VarChar, 10).Value = asRPCode
        End With
        Return lcmdInsert
    End Function
    Public Function LateComeGetAuditData(ByVal asLC_RefNo As String) As SqlCommand
        Dim lcmdInsert As New SqlCommand
        lcmdInsert.CommandType = CommandType.StoredProcedure
        lcmdInsert.CommandText = "LateComeGetAuditData"
        With lcmdInsert.Parameters
            ' Reference numbers longer than 30 characters are cut to 30 before sending.
            .Add("@LC_RefNo", SqlDbType.VarChar, 30).Value = asLC_RefNo
        End With
        Return lcmdInsert
    End Function
#End Region

End Module
End Namespace
