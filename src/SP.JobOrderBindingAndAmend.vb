' Builds SqlCommand objects that call stored procedures for records keyed by a print number:
' binding lines, forecast lines and sub print numbers, a set of lookup lists, sig count text, and
' history-numbered amend copies of the JO master, detail, JOIS, binding, forecast and sub print
' number records. Each function only prepares a command. It sets CommandType to StoredProcedure,
' sets the procedure name and adds typed parameters, then returns the command without a
' connection, so the caller must attach a connection (and any transaction) and execute it. The
' row-based save builders copy named columns from a DataRowView and also send a save mode and the
' row's rowversion. The user ID and language number are read from the shared Login state when each
' command is built, not when it runs.
Namespace Library
Partial Public Module SP
    ''' <summary>
    ''' Lists the binding lines of one print number. It also sends the session's language number,
    ''' which none of the single-line binding calls below send.
    ''' </summary>
    Public Function JOBindingGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        ' A new command is created on every call and nothing is kept in the module, so each caller
        ' owns the returned command and may dispose of it after use.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            ' With StoredProcedure, CommandText is taken as a procedure name and SqlClient binds
            ' parameters by name. Each name added below must therefore match the procedure's
            ' parameter exactly, while the order of the Add calls does not matter.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOBindingGetAll"
            With .Parameters
                ' Size 15 caps the text sent for the print number. SqlClient truncates a longer
                ' string instead of rejecting it, so a 17-character value would be sent as its
                ' first 15 characters.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' LangSeqNum is read at build time. If the session language changes before the
                ' command runs, the old number is still sent. TinyInt only holds 0 to 255.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one binding line identified by print number plus line number. Both parameters are
    ''' needed to pick the line.
    ''' </summary>
    Public Function JOBindingGetOne(ByVal asPrintNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOBindingGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one binding line and sends Login.UserID as ActionBy. No rowversion is passed, unlike
    ''' JOBindingSave.
    ''' </summary>
    Public Function JOBindingDel(ByVal asPrintNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOBindingDel"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Copies the JOB_ columns of one row view into parameters. If any named column is missing from
    ''' the row's table, the indexer throws before a command is returned. A DBNull column value is
    ''' sent as SQL NULL.
    ''' </summary>
    Public Function JOBindingSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOBindingSave"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOB_PrintNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("JOB_LineNum")
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = aoDRV("JOB_SubPrintNum")
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("JOB_BookPartCode")
                .Add("@BookPartSeqNum", SqlDbType.SmallInt).Value = aoDRV("JOB_BookPartSeqNum")
                .Add("@PartText", SqlDbType.NVarChar, 50).Value = aoDRV("JOB_PartText")
                .Add("@BindDetailCode", SqlDbType.VarChar, 10).Value = aoDRV("JOB_BindDetailCode")
                .Add("@Qty", SqlDbType.Int).Value = aoDRV("JOB_Qty")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("JOB_Remark")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' asSaveMode is not checked here and is passed through as is. As a Char(10)
                ' parameter it reaches the server as fixed-length text of at most 10 characters.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                ' Timestamp is SQL Server's 8-byte rowversion type. The JOB_RowVersion value read
                ' with the row is sent back with the edited values.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOB_RowVersion")
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Saves binding content from a template code instead of a row, so no line number and no
    ''' rowversion are sent. A single Qty and Remark travel with the template code, sub print number
    ''' and save mode.
    ''' </summary>
    Public Function JOBindingSavebyTemplate(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asTemplateCode As String, ByVal aiQty As String, ByVal asRemark As String, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOBindingSavebyTemplate"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
                .Add("@TemplateCode", SqlDbType.VarChar, 10).Value = asTemplateCode
                .Add("@Qty", SqlDbType.Int).Value = aiQty
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = asRemark
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Updates the quantity of several binding lines of one print number in one call. The line
    ''' numbers travel as a single text list, with one quantity and one rowversion value for the
    ''' whole call.
    ''' </summary>
    Public Function JOBindingQtyUpd(ByVal asPrintNum As String, ByVal asLineNumList As String, ByVal aiQty As Integer, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOBindingQtyUpd"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' 8000 is the largest non-max VarChar size, so the joined list of line numbers
                ' cannot exceed 8000 characters. Any text beyond that is truncated.
                .Add("@LineNum", SqlDbType.VarChar, 8000).Value = asLineNumList
                .Add("@Qty", SqlDbType.Int).Value = aiQty
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Typed as Object so that a byte array or DBNull taken straight from a row can be
                ' assigned without conversion.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the forecast lines of a print number with the session language. It has the same shape
    ''' as JOBindingGetAll.
    ''' </summary>
    Public Function JOForecastGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOForecastGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one forecast line by print number and line number. No language number is sent.
    ''' </summary>
    Public Function JOForecastGetOne(ByVal asPrintNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOForecastGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one forecast line, recording the current user as ActionBy. No rowversion is sent.
    ''' </summary>
    Public Function JOForecastDel(ByVal asPrintNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOForecastDel"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Forecast version of JOBindingSave. It reads the JOF_ columns from the row view, and every
    ''' column named here must exist in the row's table.
    ''' </summary>
    Public Function JOForecastSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOForecastSave"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOF_PrintNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("JOF_LineNum")
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOF_MachineTypeCode")
                .Add("@EstPrintQty", SqlDbType.Int).Value = aoDRV("JOF_EstPrintQty")
                .Add("@EstppQty", SqlDbType.Int).Value = aoDRV("JOF_EstppQty")
                ' For Decimal, the 9 given here is the parameter Size, not its precision.
                ' Precision and scale are left unset, so SqlClient infers them from the value
                ' assigned.
                .Add("@EstColorQty", SqlDbType.Decimal, 9).Value = aoDRV("JOF_EstColorQty")
                .Add("@EstHeadQty", SqlDbType.Int).Value = aoDRV("JOF_EstHeadQty")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("JOF_Remark")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                ' JOF_RowVersion is sent back unchanged, paired with the edited forecast values.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOF_RowVersion")
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the sub print number lines of a print number in the session language.
    ''' </summary>
    Public Function JOSubPrintNumGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Unlike JOBindingGetOne and JOForecastGetOne, this single-line read also sends LangSeqNum.
    ''' </summary>
    Public Function JOSubPrintNumGetOne(ByVal asPrintNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one sub print number line by print number and line number, and records the current
    ''' user.
    ''' </summary>
    Public Function JOSubPrintNumDel(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumDel"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Save builder for sub print number lines. It reads the JOS_ columns, including two dates and
    ''' a flag, plus the row's rowversion.
    ''' </summary>
    Public Function JOSubPrintNumSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumSave"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOS_PrintNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("JOS_LineNum")
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = aoDRV("JOS_SubPrintNum")
                .Add("@JODLineNum", SqlDbType.Int).Value = aoDRV("JOS_JODLineNum")
                .Add("@Qty", SqlDbType.Int).Value = aoDRV("JOS_Qty")
                .Add("@SigCount", SqlDbType.Int).Value = aoDRV("JOS_SigCount")
                ' SQL datetime only covers the years 1753 to 9999. A row date outside that range,
                ' such as DateTime.MinValue, fails when the command executes, while DBNull is sent
                ' as NULL.
                .Add("@ExpectedDeliDate", SqlDbType.DateTime).Value = aoDRV("JOS_ExpectedDeliDate")
                .Add("@ActualDeliDate", SqlDbType.DateTime).Value = aoDRV("JOS_ActualDeliDate")
                ' A Bit parameter sends a Boolean True as 1 and False as 0.
                .Add("@IsSuppliment", SqlDbType.Bit).Value = aoDRV("JOS_IsSuppliment")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("JOS_Remark")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOS_RowVersion")
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lookup list builder. Its only input is the session language number.
    ''' </summary>
    Public Function FNGListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FNGListCombo"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lookup list for binding details, again with only the language number as input.
    ''' </summary>
    Public Function BindDetailList4JOBinding() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailList4JOBinding"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' No parameters are added, so the procedure is called with none.
    ''' </summary>
    Public Function SigTypeListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SigTypeListCombo"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lookup list filtered by customer code. The lowercase .value is the same Value property,
    ''' because Visual Basic names are case-insensitive.
    ''' </summary>
    Public Function CustomerProductListCombo(ByVal asCustCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustomerProductListCombo"
            With .Parameters
                .Add("@CustCode", SqlDbType.VarChar, 10).value = asCustCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Parameterless lookup list, built the same way as SigTypeListCombo.
    ''' </summary>
    Public Function PlannerListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlannerListCombo"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the version numbers of one print number. No language number is sent.
    ''' </summary>
    Public Function VersionNumListCombo(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "VersionNumListCombo"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads the amend copy of the JO master for a print number at a given history number. The
    ''' Int16 argument widens to the Int parameter, so only values from -32768 to 32767 can be
    ''' requested.
    ''' </summary>
    Public Function JOMaster4AmendGetOne(ByVal asPrintNum As String, ByVal aiHistoryNum As Int16) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMaster4AmendGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends only the print number. What the history check returns is defined by the procedure.
    ''' </summary>
    Public Function JOMasterHistoryCheck(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterHistoryCheck"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the print number and the current user as ActionBy. No history number is passed in, so
    ''' the caller does not pick one.
    ''' </summary>
    Public Function JOMasterHistoryUpd(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterHistoryUpd"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads the sig count of a print number. When asIndicator is omitted, the parameter is still
    ''' sent with the default value rather than left out.
    ''' </summary>
    Public Function JOMasterSigCountGetOne(ByVal asPrintNum As String, Optional ByVal asIndicator As String = "") As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterSigCountGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' NVarChar(1) holds a single character, so any longer indicator text is truncated
                ' to its first character.
                .Add("@indicator", SqlDbType.NVarChar, 1).Value = asIndicator
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' It has no access modifier, but members of a module default to Public, so it is callable like
    ''' the other builders.
    ''' </summary>
    Function JOMasterSigCountSave(ByVal asPrintNum As String _
    , ByVal asSigCountText As String _
    , ByVal asSaveMode As String _
    , Optional ByVal asIndicator As String = "") As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterSigCountSave"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@SigCountText", SqlDbType.NVarChar, 500).Value = asSigCountText
                ' The indicator here uses the same single-character size as in
                ' JOMasterSigCountGetOne.
                .Add("@Indicator", SqlDbType.NVarChar, 1).Value = asIndicator
                ' SaveMode is VarChar(10) here, not the Char(10) used by the row-based save
                ' builders.
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the amend detail lines of a print number at one history number, in the session
    ''' language. All five 4Amend GetAll builders in this module send this same trio of parameters.
    ''' </summary>
    Public Function JODet4AmendGetAll(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JODet4AmendGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one amend detail line. The print number, history number and line number together
    ''' identify it, and no language is sent.
    ''' </summary>
    Public Function JODet4AmendGetOne(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JODet4AmendGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the JOIS amend lines for a print number and history number in the session language.
    ''' </summary>
    Public Function JOIS4AmendGetAll(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOIS4AmendGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one JOIS amend line by print number, history number and line number, without a
    ''' language number.
    ''' </summary>
    Public Function JOIS4AmendGetOne(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOIS4AmendGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the binding amend lines at one history number, in the session language.
    ''' </summary>
    Public Function JOBinding4AmendGetAll(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOBinding4AmendGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one binding amend line. It uses the same three keys as the other 4Amend GetOne
    ''' builders.
    ''' </summary>
    Public Function JOBinding4AmendGetOne(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOBinding4AmendGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the forecast amend lines for a print number at one history number, in the session
    ''' language.
    ''' </summary>
    Public Function JOForecast4AmendGetAll(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOForecast4AmendGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one forecast amend line by print number, history number and line number.
    ''' </summary>
    Public Function JOForecast4AmendGetOne(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOForecast4AmendGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the sub print number amend lines for a print number and history number, in the session
    ''' language.
    ''' </summary>
    Public Function JOSubPrintNum4AmendGetAll(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNum4AmendGetAll"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one sub print number amend line by its three keys.
    ''' </summary>
    Public Function JOSubPrintNum4AmendGetOne(ByVal asPrintNum As String, ByVal aiHistoryNum As Integer, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNum4AmendGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@HistoryNum", SqlDbType.Int).Value = aiHistoryNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                ' Among the 4Amend GetOne builders, only this one also sends LangSeqNum, matching
                ' JOSubPrintNumGetOne.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

End Module

End Namespace
