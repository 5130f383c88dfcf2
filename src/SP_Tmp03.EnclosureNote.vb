' Builds ready-to-run stored-procedure commands for enclosure notes (header, detail lines and air
' waybill lines), large-vehicle mergers and mail data, job-master searches and lookup lists. Every
' function creates a SqlClient.SqlCommand, sets CommandType.StoredProcedure and the procedure
' name, and binds parameters. None of them opens a connection or executes, so the caller must
' attach a connection (and any transaction) and run the command. Session values from Login
' (CompanyCode, LangSeqNum, UserID, LoginID) are read when a command is built, so a command built
' before a login change keeps the old values. Saving a header hands its reference number back
' through an InputOutput parameter, and the detail and air waybill save builders take that
' reference as a separate argument.
Namespace Library
Partial Public Module SP_Tmp03
    ''' <summary>
    ''' Binds four text filters and six status flags for the job-master search, then adds the
    ''' company and language from Login, which the caller does not pass. Each Boolean becomes a bit,
    ''' with True sent as 1 and False as 0. String filters longer than their declared sizes are cut
    ''' when sent, so a 20-character print number reaches the procedure as its first 15 characters.
    ''' </summary>
    Public Function JOMasterSearch4PackJOMaster( _
        ByVal asPrintNum As String, _
        ByVal asCustCode As String, _
        ByVal asCustName As String, _
        ByVal asPKNum As String, _
        ByVal abIsDraft As Boolean, _
        ByVal abIsPost As Boolean, _
        ByVal abIsClose As Boolean, _
        ByVal abIsAmend As Boolean, _
        ByVal abIsDelete As Boolean, _
        ByVal abIsVoid As Boolean) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterSearch4LargeVer"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@CustCode", SqlDbType.VarChar, 22).Value = asCustCode
                .Add("@CustName", SqlDbType.NVarChar, 60).Value = asCustName
                .Add("@PackNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
                .Add("@IsPost", SqlDbType.Bit).Value = abIsPost
                .Add("@IsClose", SqlDbType.Bit).Value = abIsClose
                .Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
                .Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
                .Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Wraps one large-vehicle number for the procedure that returns e-mail data for it. The number
    ''' is the only input and is limited to 30 characters.
    ''' </summary>
    Public Function getEMails4LargeVehicle(ByVal LVNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getEMails4LargeVehicle"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = LVNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Takes no argument because the mail code is always the literal LargeVehicle, so every command
    ''' built here asks for the same mail body.
    ''' </summary>
    Public Function getEMailContent() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getEMailBody4LargeVehicle"
            With .Parameters
                .Add("@MailCode", SqlDbType.VarChar, 30).Value = "LargeVehicle"
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Pairs the large-vehicle number with Login.UserID as the acting user, so the amend is
    ''' recorded against whoever was logged in when the command was built, not when it runs.
    ''' </summary>
    Public Function LargeVehicleAmend(ByVal LVNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleAmend"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = LVNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up notes by recipient text. NVarChar keeps non-Latin characters, and recipient text
    ''' longer than 100 characters is cut before it reaches the procedure.
    ''' </summary>
    Public Function EnclosureNoteHDGetENH_To(ByVal ENH_To As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteHDGetENH_To"
            With .Parameters
                .Add("@ENH_To", SqlDbType.NVarChar, 100).Value = ENH_To
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Passes the integer Flag unchanged together with the session language, so the department list
    ''' comes back in the user's language. What each Flag value selects is decided inside the
    ''' procedure.
    ''' </summary>
    Public Function DepartMentGetSales(ByVal Flag As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DepartMentGetSales"
            With .Parameters
                .Add("@Flag", SqlDbType.Int).Value = Flag
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' Has no parameters and only names the procedure.
    ''' </summary>
    Public Function FreightPrepaidGetAll() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightPrepaidGetAll"
        End With
        Return loCmd
    End Function

    Public Function LargeVehicleDetMergerList(ByVal LVDM_LvNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetMergerList"
            With .Parameters
                .Add("@LVDM_LvNum", SqlDbType.NVarChar, 15).Value = LVDM_LvNum
                ' Size 0 has no effect on a fixed-length TinyInt, so LangSeqNum must fit in 0 to
                ' 255 or the command fails when it runs.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
                .Add("@LV_DeclaratForm", SqlDbType.VarChar, 20).Value = ""
                ' The input sent is the empty string, and InputOutput lets the procedure overwrite
                ' it. After execution the caller reads Parameters("@LV_DeclaratForm").Value, which
                ' holds at most 20 characters.
                .Item("@LV_DeclaratForm").Direction = ParameterDirection.InputOutput
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes only the large-vehicle number. No user or language is sent, so nothing in these
    ''' parameters tells the procedure who triggered the regeneration.
    ''' </summary>
    Public Function LargeVehicleDetMergerReGen(ByVal LVDM_LvNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetMergerReGen"
            With .Parameters
                .Add("@LVDM_LvNum", SqlDbType.NVarChar, 15).Value = LVDM_LvNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Saves one merger row for a large vehicle, linking a print number to a merger number with its
    ''' weight and remark, and stamps Login.UserID as the actor.
    ''' </summary>
    Public Function LargeVehicleDetMergerSave( _
    ByVal LVDM_LvNum As String, _
    ByVal LVD_PrintNum As String, _
    ByVal LVDM_MergerNum As String, _
    ByVal LVDM_Weight As Decimal, _
     ByVal LVDM_Remk As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetMergerSave"
            With .Parameters
                .Add("@LVDM_LvNum", SqlDbType.NVarChar, 15).Value = LVDM_LvNum
                .Add("@LVD_PrintNum", SqlDbType.NVarChar, 15).Value = LVD_PrintNum
                .Add("@LVDM_MergerNum", SqlDbType.NVarChar, 15).Value = LVDM_MergerNum
                .Add("@LVDM_Weight", SqlDbType.Decimal, 9).Value = LVDM_Weight
                .Add("@LVDM_Remk", SqlDbType.NVarChar, 100).Value = LVDM_Remk
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' RowVersion is always sent as SQL NULL, so this command carries no concurrency
                ' token from the caller.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = DBNull.Value
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The Int16 argument is widened into an Int parameter, so any Int16 value fits. Which
    ''' countries come back for each value is decided by the procedure.
    ''' </summary>
    Public Function EnclosureNote4Country(ByVal CTRY_IsInternal As Int16) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNote4Country"
            .Parameters.Add("@CTRY_IsInternal", SqlDbType.Int).Value = CTRY_IsInternal
        End With

        Return loCmd
    End Function

    Public Function EnclosureNote4AirReason() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNote4AirReason"
        End With

        Return loCmd
    End Function

    Public Function EnclosureNote4Currency() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNote4Currency"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one header by reference number, bound as fixed-length Char(12). A reference longer
    ''' than 12 characters is cut when sent.
    ''' </summary>
    Public Function EnclosureNoteGetOne(ByVal ENH_RefNo As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteHDGetOne"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.Char, 12).Value = ENH_RefNo
            End With
        End With

        Return loCmd
    End Function
    Public Function PreferredSupplierGetAll() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PreferredSupplierGetAll"
        End With

        Return loCmd
    End Function

    Public Function PrintingFONTGetAll() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrintingFONTGetAll"
        End With

        Return loCmd
    End Function
    Public Function EnclosureNoteSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteSave"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = aoDRV.Item("ENH_RefNo")
                ' InputOutput lets the procedure return the reference number it ends with. After
                ' execution the caller reads Parameters("@ENH_RefNo").Value and passes it as the
                ' reference argument to EnclosureNoteDTSave and EnclosureNoteAWBSave.
                .Item("@ENH_RefNo").Direction = ParameterDirection.InputOutput
                .Add("@ENH_Date", SqlDbType.DateTime).Value = aoDRV.Item("ENH_Date")
                .Add("@ENH_Subject", SqlDbType.NVarChar, 200).Value = aoDRV.Item("ENH_Subject")
                ' 4000 is the largest fixed NVarChar length, and a longer letter body is cut to
                ' 4000 characters when sent.
                .Add("@ENH_LetterBody", SqlDbType.NVarChar, 4000).Value = aoDRV.Item("ENH_LetterBody")
                .Add("@ENH_To", SqlDbType.NVarChar, 200).Value = aoDRV.Item("ENH_To")
                .Add("@ENH_Attention", SqlDbType.NVarChar, 50).Value = aoDRV.Item("ENH_Attention")
                .Add("@ENH_Address", SqlDbType.NVarChar, 200).Value = aoDRV.Item("ENH_Address")
                .Add("@ENH_CUGP_Code", SqlDbType.VarChar, 5).Value = aoDRV.Item("ENH_CUGP_Code")
                .Add("@ENH_CTRY_Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("ENH_CTRY_Code")
                .Add("@ENH_PhoneNum", SqlDbType.VarChar, 25).Value = aoDRV.Item("ENH_PhoneNum")
                .Add("@ENH_FaxNum", SqlDbType.VarChar, 25).Value = aoDRV.Item("ENH_FaxNum")
                .Add("@ENH_FreightPrepaidBy", SqlDbType.NVarChar, 20).Value = aoDRV.Item("ENH_FreightPrepaidBy")
                .Add("@ENH_ByAirReason", SqlDbType.NVarChar, 50).Value = aoDRV.Item("ENH_ByAirReason")
                .Add("@ENH_CommercialValueCurrCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("ENH_CommercialValueCurrCode")
                .Add("@ENH_CommercialValue", SqlDbType.Decimal, 9).Value = aoDRV.Item("ENH_CommercialValue")
                .Add("@ENH_PreferredSupplier", SqlDbType.NVarChar, 15).Value = aoDRV.Item("ENH_PreferredSupplier")
                .Add("@ENH_CC", SqlDbType.NVarChar, 150).Value = aoDRV.Item("ENH_CC")
                .Add("@ENH_ExternalCourierRef", SqlDbType.NVarChar, 200).Value = aoDRV.Item("ENH_ExternalCourierRef")
                .Add("@ENH_PrintingFONT", SqlDbType.VarChar, 10).Value = aoDRV.Item("ENH_PrintingFONT")
                .Add("@ENH_MailedBy", SqlDbType.VarChar, 10).Value = aoDRV.Item("ENH_MailedBy")
                .Add("@ENH_MailedOn", SqlDbType.DateTime).Value = aoDRV.Item("ENH_MailedOn")
                .Add("@ENH_CreatedBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asSaveMode
                .Add("@ENH_IsAbroad", SqlDbType.Bit).Value = aoDRV.Item("ENH_IsAbroad")
                .Add("@ENH_IsInterNal", SqlDbType.Bit).Value = aoDRV.Item("ENH_IsInterNal")
                .Add("@ENH_EnclosureSender", SqlDbType.VarChar, 10).Value = aoDRV.Item("ENH_EnclosureSender")
                .Add("@ENH_EnclosureCode", SqlDbType.VarChar, 15).Value = aoDRV.Item("ENH_EnclosureCode")
                .Add("@ENH_ArriveDate", SqlDbType.DateTime).Value = aoDRV.Item("ENH_ArriveDate")
                .Add("@ENH_IsProtect", SqlDbType.Bit).Value = aoDRV.Item("ENH_IsProtect")
                ' No size, precision or scale is set here, so they are inferred from the value
                ' when the command runs.
                .Add("@ENH_ProtectValue", SqlDbType.Decimal).Value = aoDRV.Item("ENH_ProtectValue")
            End With
        End With

        Return loCmd
    End Function
    Public Function UOMGetAll()
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UOMGetAll"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Saves one detail line. The line number and item fields come from the row, but the header
    ''' reference comes from msEND_RefNo, which lets a caller use the reference just returned by the
    ''' header save. The actor here is Login.LoginID, while the header save uses Login.UserID.
    ''' </summary>
    Public Function EnclosureNoteDTSave(ByVal aoDRV As DataRowView, ByVal msEND_RefNo As String, ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteDTSave"
            With .Parameters
                .Add("@END_RefNo", SqlDbType.VarChar, 12).Value = msEND_RefNo
                .Add("@END_LineNo", SqlDbType.Int).Value = aoDRV.Item("END_LineNo")
                .Add("@END_PrintNum", SqlDbType.NVarChar, 15).Value = aoDRV.Item("END_PrintNum")
                .Add("@END_SkipDefaultPrintName", SqlDbType.Bit).Value = aoDRV.Item("END_SkipDefaultPrintName")
                .Add("@END_OtherRef", SqlDbType.NVarChar, 20).Value = aoDRV.Item("END_OtherRef")
                .Add("@END_Quantity", SqlDbType.Decimal, 9).Value = aoDRV.Item("END_Quantity")
                .Add("@END_Unit", SqlDbType.NVarChar, 10).Value = aoDRV.Item("END_Unit")
                .Add("@END_Chargeable", SqlDbType.Bit).Value = aoDRV.Item("END_Chargeable")
                .Add("@END_Remarks", SqlDbType.NVarChar, 200).Value = aoDRV.Item("END_Remarks")
                ' A null column in the row reaches the procedure as SQL NULL, the same as in the
                ' header save. This audit value comes from the session, not the row.
                .Add("@End_CreatedBy", SqlDbType.VarChar, 10).Value = Login.LoginID
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function EnclosureNoteDTGetOne(ByVal END_RefNo As String, ByVal END_LineNo As Integer)
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteDTGetOne"
            With .Parameters
                .Add("@END_RefNo", SqlDbType.Char, 12).Value = END_RefNo
                .Add("@END_LineNo", SqlDbType.Int).Value = END_LineNo
            End With

        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends only the current Login.LoginID, with the parameter type taken from
    ''' EnumUDT.EnumUDTType.ActionBy rather than a SqlDbType literal. No reference or line number is
    ''' passed, so the user ID is the only input the procedure receives for choosing which detail
    ''' rows to remove.
    ''' </summary>
    Public Function ffnDeleteDT() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ffnDeleteDT"
            With .Parameters
                .Add("@End_CreatedBy", EnumUDT.EnumUDTType.ActionBy).Value = Login.LoginID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Returns all detail lines of one note, keyed by the same Char(12) reference that
    ''' EnclosureNoteGetOne uses for the header.
    ''' </summary>
    Public Function EnclosureNoteDTGetAll(ByVal END_RefNo As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteDTGetAll"
            .Parameters.Add("@END_RefNo", SqlDbType.Char, 12).Value = END_RefNo
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Passes every filter straight through. The date strings are bound to DateTime parameters and
    ''' are converted only when the command executes, so a date string that cannot be parsed fails
    ''' at execution rather than here.
    ''' </summary>
    Public Function EnclosureNoteSearch( _
     ByVal ENH_RefNo As String, _
     ByVal ENH_To As String, _
     ByVal ENH_Attention As String, _
     ByVal ENH_CreatedBy As String, _
     ByVal BeginDate As String, _
     ByVal EndDate As String, _
     ByVal END_PrintNum As String, _
     ByVal StatusCode As String, _
     ByVal ENH_IsAbroad As Integer, _
     ByVal ENH_IsInterNal As Integer, _
     ByVal ENH_EnclosureCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteSearch"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
                .Add("@ENH_To", SqlDbType.NVarChar, 200).Value = ENH_To
                .Add("@ENH_Attention", SqlDbType.NVarChar, 50).Value = ENH_Attention
                .Add("@ENH_CreatedBy", SqlDbType.NVarChar, 50).Value = ENH_CreatedBy
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
                .Add("@END_PrintNum", SqlDbType.NVarChar, 100).Value = END_PrintNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
                ' The Integer flags go into bit parameters, where 0 is sent as 0 and any nonzero
                ' value, for example 2, is sent as 1.
                .Add("@ENH_IsAbroad", SqlDbType.Bit).Value = ENH_IsAbroad
                .Add("@ENH_IsInterNal", SqlDbType.Bit).Value = ENH_IsInterNal
                ' LangSeqNum is bound as Int here, while other builders in the module use TinyInt.
                ' The value is the same session setting either way.
                .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
                .Add("@ENH_EnclosureCode", SqlDbType.VarChar, 15).Value = ENH_EnclosureCode
            End With
        End With

        Return loCmd
    End Function
    Public Function EnclosureNoteSearch4InterNal(ByVal ENH_RefNo As String, _
     ByVal ENH_To As String, _
     ByVal ENH_Attention As String, _
     ByVal ENH_CreatedBy As String, _
     ByVal BeginDate As String, _
     ByVal EndDate As String, _
     ByVal END_PrintNum As String, _
     ByVal StatusCode As String, _
     ByVal ENH_IsAbroad As Integer, _
     ByVal ENH_IsInterNal As Integer, _
     ByVal ENH_EnclosureCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteSearch4InterNal"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
                .Add("@ENH_To", SqlDbType.NVarChar, 60).Value = ENH_To
                .Add("@ENH_Attention", SqlDbType.NVarChar, 50).Value = ENH_Attention
                .Add("@ENH_CreatedBy", SqlDbType.NVarChar, 50).Value = ENH_CreatedBy
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
                .Add("@END_PrintNum", SqlDbType.NVarChar, 100).Value = END_PrintNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
                .Add("@ENH_IsAbroad", SqlDbType.Bit).Value = ENH_IsAbroad
                .Add("@ENH_IsInterNal", SqlDbType.Bit).Value = ENH_IsInterNal
                .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
                .Add("@ENH_EnclosureCode", SqlDbType.VarChar, 15).Value = ENH_EnclosureCode
            End With
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Posts one note and records Login.LoginID as the actor. EnclosureNoteVoid and
    ''' EnclosureNoteDelete below build the same two parameters and differ only in the procedure
    ''' name.
    ''' </summary>
    Public Function EnclosureNotePosted(ByVal ENH_RefNo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNotePosted"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.Char, 12).Value = ENH_RefNo
                ' The actor parameter's type comes from EnumUDT.EnumUDTType.ActionBy, as in
                ' ffnDeleteDT.
                .Add("@ENH_CreateBy", EnumUDT.EnumUDTType.ActionBy).Value = Login.LoginID
            End With
        End With
        Return loCmd
    End Function
    Public Function EnclosureNoteVoid(ByVal ENH_RefNo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteVoid"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.Char, 12).Value = ENH_RefNo
                .Add("@ENH_CreateBy", EnumUDT.EnumUDTType.ActionBy).Value = Login.LoginID
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Deletion sends only the reference and the actor. What happens to the note's detail and
    ''' waybill lines is decided by the procedure.
    ''' </summary>
    Public Function EnclosureNoteDelete(ByVal ENH_RefNo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteDelete"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.Char, 12).Value = ENH_RefNo
                .Add("@ENH_CreateBy", EnumUDT.EnumUDTType.ActionBy).Value = Login.LoginID
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Approval binds the reference as VarChar rather than Char and records Login.UserID, the same
    ''' identity the header save uses. The approver field allows 12 characters where the other user
    ''' fields allow 10.
    ''' </summary>
    Public Function EnclosureNoteApprove( _
     ByVal ENH_RefNo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteApprove"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
                .Add("@ENH_ApprovedBy", SqlDbType.VarChar, 12).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Reads one air waybill line, identified by reference plus line number. Unlike the detail-line
    ''' lookup, the reference here is bound as VarChar(12).
    ''' </summary>
    Public Function EnclosureNoteAWBGetOne(ByVal ENW_RefNo As String, ByVal ENW_LineNo As Integer)
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteAWBGetOne"
            With .Parameters
                .Add("@ENW_RefNo", SqlDbType.VarChar, 12).Value = ENW_RefNo
                .Add("@ENW_LineNo", SqlDbType.Int).Value = ENW_LineNo
            End With

        End With
        Return loCmd
    End Function
    Public Function EnclosureNoteAWBSave(ByVal aoDRV As DataRowView, ByVal msENW_RefNo As String, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteAWBSave"
            With .Parameters
                .Add("@ENW_RefNo", SqlDbType.VarChar, 12).Value = msENW_RefNo
                .Add("@ENW_LineNo", SqlDbType.Int).Value = aoDRV.Item("ENW_LineNo")
                ' Waybill numbers longer than 12 characters are cut when sent.
                .Add("@ENW_AWB", SqlDbType.VarChar, 12).Value = aoDRV.Item("ENW_AWB")
                .Add("@ENW_Parcel", SqlDbType.Int).Value = aoDRV.Item("ENW_Parcel")
                .Add("@ENW_GrossKG", SqlDbType.Decimal, 9).Value = aoDRV.Item("ENW_GrossKG")
                .Add("@ENW_Charges", SqlDbType.Decimal, 9).Value = aoDRV.Item("ENW_Charges")
                .Add("@ENW_CreatedBy", SqlDbType.VarChar, 10).Value = Login.LoginID
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asSaveMode
                .Add("@ENW_Branch", SqlDbType.NVarChar, 10).Value = aoDRV.Item("ENW_Branch")

                ' These two decimals are declared without a size, so precision and scale are
                ' inferred from the values, unlike the size-9 decimals above.
                .Add("@ENW_YJGrossKG", SqlDbType.Decimal).Value = aoDRV.Item("ENW_YJGrossKG")
                .Add("@ENW_YJCharges", SqlDbType.Decimal).Value = aoDRV.Item("ENW_YJCharges")

            End With
        End With
        Return loCmd
    End Function
End Module
End Namespace
