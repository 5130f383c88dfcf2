' Builds SqlCommand objects for stored procedures covering ship-instruction addresses, packing
' prices, packing invoices and files, overseas delivery posting, shipping schedules, billings,
' supplier profiles and substituted deliveries. Each function creates a new command, marks it as a
' stored procedure call, and fills named parameters from its arguments, from a data row, or from
' the shared [Login] state. [Login].UserID is sent as the acting user and [Login].LangSeqNum as
' the language selector. No function here opens a connection or executes anything: the caller
' attaches a Connection (and a Transaction when several saves must commit together), executes, and
' disposes the command. Values from [Login] are copied when the command is built, so a command
' built earlier keeps the user and language that were current then.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Web.HttpUtility
Imports System.Collections.Generic
Imports System.Data.SqlTypes

Namespace Library
Partial Public Module SP

#Region " Ship Inst And Ship Inst Address "
    ''' <summary>
    ''' Builds the address save call from a bound grid or form row. Every value is read by column
    ''' name through the DataRowView indexer, so the view must expose all the SIA_ columns listed
    ''' below. A missing column throws before the command is returned. A DBNull cell is sent as SQL
    ''' NULL.
    ''' </summary>
    Public Function SIAddressSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        SIAddressSave = New SqlCommand
        With SIAddressSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIAddressSave"
            With .Parameters
                ' For variable-length types the size caps what is transmitted. For example, a
                ' 250-character company name against the 200 limit on @SIA_CompanyName reaches the
                ' server as its first 200 characters.
                .Add("@SIA_ID", SqlDbType.Int).Value = aoDRV("SIA_ID")
                .Add("@SIA_ShipInstNum", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_ShipInstNum")
                .Add("@SIA_CustCode", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_CustCode")
                .Add("@SIA_Type", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_Type")
                .Add("@SIA_CountryCode", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_CountryCode")
                .Add("@SIA_CompanyName", SqlDbType.NVarChar, 200).Value = aoDRV("SIA_CompanyName")
                .Add("@SIA_Address", SqlDbType.NVarChar, 500).Value = aoDRV("SIA_Address")
                .Add("@SIA_Contact", SqlDbType.NVarChar, 200).Value = aoDRV("SIA_Contact")
                .Add("@SIA_TEL", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_TEL")
                .Add("@SIA_FAX", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_FAX")
                .Add("@SIA_EMAIL", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_EMAIL")
                ' The acting user is taken from the logged-in session, not from the row, so audit
                ' columns reflect whoever builds the command.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = [Login].UserID
                ' Passes back the row version that was loaded with the row. The row must therefore
                ' have been read with its SIA_RowVersion column filled for a mode that needs it.
                .Add("@SIA_RowVersion", SqlDbType.Timestamp).Value = aoDRV("SIA_RowVersion")
                ' The save mode string is passed through unchanged. Its accepted values are
                ' decided by the stored procedure.
                .Add("@SaveMode", SqlDbType.NVarChar, 100).Value = asSaveMode
            End With
        End With
    End Function

    ''' <summary>
    ''' Calls the same SIAddressSave procedure as SIAddressSave above, but takes a plain DataRow.
    ''' The ship instruction number and customer code come from the arguments instead of the row,
    ''' which lets one address row be saved under a different instruction or customer.
    ''' </summary>
    Public Function SIAddressSave1(ByVal msSINum As String, ByVal CustCode As String, ByVal aoDRV As DataRow, ByVal asSaveMode As String) As SqlCommand
        SIAddressSave1 = New SqlCommand
        With SIAddressSave1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIAddressSave"
            With .Parameters
                .Add("@SIA_ID", SqlDbType.Int).Value = aoDRV("SIA_ID")
                .Add("@SIA_ShipInstNum", SqlDbType.NVarChar, 100).Value = msSINum
                .Add("@SIA_CustCode", SqlDbType.NVarChar, 100).Value = CustCode
                .Add("@SIA_Type", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_Type")
                ' The order differs from SIAddressSave (company name before country code). This is
                ' harmless because stored procedure parameters are matched by name, not position.
                .Add("@SIA_CompanyName", SqlDbType.NVarChar, 200).Value = aoDRV("SIA_CompanyName")
                .Add("@SIA_CountryCode", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_CountryCode")
                .Add("@SIA_Address", SqlDbType.NVarChar, 500).Value = aoDRV("SIA_Address")
                .Add("@SIA_Contact", SqlDbType.NVarChar, 200).Value = aoDRV("SIA_Contact")
                .Add("@SIA_TEL", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_TEL")
                .Add("@SIA_FAX", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_FAX")
                .Add("@SIA_EMAIL", SqlDbType.NVarChar, 100).Value = aoDRV("SIA_EMAIL")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = [Login].UserID
                ' No row version is sent here; the parameter always carries SQL NULL regardless of
                ' the row's contents.
                .Add("@SIA_RowVersion", SqlDbType.Timestamp).Value = DBNull.Value
                .Add("@SaveMode", SqlDbType.NVarChar, 100).Value = asSaveMode
            End With
        End With

    End Function

    ''' <summary>
    ''' Returns the address rows of one ship instruction number, with language-dependent text
    ''' selected by the session language.
    ''' </summary>
    Public Function SIAddressGetAll(ByVal ShipInstNum As String) As SqlCommand
        SIAddressGetAll = New SqlCommand
        With SIAddressGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIAddressGetAll"
            With .Parameters
                .Add("@SIA_ShipInstNum", SqlDbType.NVarChar, 100).Value = ShipInstNum
                ' LangSeqNum is a TinyInt parameter, so the session value must lie in 0–255 when
                ' the command executes.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum
            End With
        End With
    End Function

    ''' <summary>
    ''' Fetches a single address by its numeric ID. The integer is sent through a character
    ''' parameter and converted when the command runs, e.g. ID 42 is transmitted as "42".
    ''' </summary>
    Public Function SIAddressGetOne(ByVal SIA_ID As Integer) As SqlCommand
        SIAddressGetOne = New SqlCommand
        With SIAddressGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIAddressGetOne"
            With .Parameters
                .Add("@SIA_ID", SqlDbType.NVarChar, 100).Value = SIA_ID
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum
            End With
        End With
    End Function

#End Region

#Region " Packing Price "

    ''' <summary>
    ''' Returns packing price rows for a ship instruction. The print number is an extra filter, and
    ''' the session language selects localized text.
    ''' </summary>
    Public Function SIPriceGetAll(ByVal ShipInstNum As String, ByVal PrintNum As String) As SqlCommand

        SIPriceGetAll = New SqlCommand
        With SIPriceGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIPriceGetAll"
            With .Parameters
                .Add("@SIA_ShipInstNum", SqlDbType.NVarChar, 100).Value = ShipInstNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum
                ' PrintNum is allowed up to 200 characters here, while other procedures in this
                ' module cap @PrintNum at 15.
                .Add("@PrintNum", SqlDbType.NVarChar, 200).Value = PrintNum
            End With
        End With

    End Function

#End Region

#Region "Packing Invoice"
    Public Function OverSeaDeliveryInVoice4Report(ByVal ShipInstNum As String) As SqlCommand
        OverSeaDeliveryInVoice4Report = New SqlCommand
        With OverSeaDeliveryInVoice4Report
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryInVoice4Report"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum
                .Add("@PackingNum", SqlDbType.NVarChar, 100).Value = ShipInstNum
            End With
        End With


    End Function

    ''' <summary>
    ''' Deletes one detail line of a packing list, identified by the pair of packing list number and
    ''' line number, and records the acting user.
    ''' </summary>
    Public Function OverSeaDeliveryDetDelete(ByVal PackingListNo As String, ByVal LineNo As Integer) As SqlCommand
        OverSeaDeliveryDetDelete = New SqlCommand
        With OverSeaDeliveryDetDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryDetDelete"
            With .Parameters
                .Add("@OSDD_PackingListNo", SqlDbType.VarChar, 100).Value = PackingListNo
                .Add("@OSDD_LineNo", SqlDbType.Int).Value = LineNo
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = [Login].UserID
            End With
        End With
    End Function
    ''' <summary>
    ''' Same key pair and acting user as the detail delete above, but aimed at the invoice procedure
    ''' and using unprefixed parameter names.
    ''' </summary>
    Public Function OverSeaDeliveryInVoiceDelete(ByVal PackingListNo As String, ByVal LineNo As Integer) As SqlCommand
        OverSeaDeliveryInVoiceDelete = New SqlCommand
        With OverSeaDeliveryInVoiceDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryInVoiceDelete"
            With .Parameters
                .Add("@PackingListNo", SqlDbType.VarChar, 100).Value = PackingListNo
                .Add("@LineNo", SqlDbType.Int).Value = LineNo
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = [Login].UserID
            End With
        End With
    End Function


#End Region

#Region " shipping schedule "

    ''' <summary>
    ''' Deletes an address by ID. The integer is sent as a VarChar parameter, so 7 reaches the
    ''' procedure as "7". Unlike the save calls, no acting user is passed.
    ''' </summary>
    Public Function SIAddressDelete(ByVal SIA_ID As Integer) As SqlCommand
        SIAddressDelete = New SqlCommand
        With SIAddressDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIAddressDelete"
            With .Parameters
                .Add("@SIA_ID", SqlDbType.VarChar, 100).Value = SIA_ID
            End With
        End With
    End Function

#End Region

#Region "出货通知"
    ''' <summary>
    ''' Loads one packing list file record. The ID is passed as text up to 100 characters, matching
    ''' the NVarChar 200 ID used when saving only for IDs within that shorter length.
    ''' </summary>
    Public Function PackingListFileGetOne(ByVal PackingListFileID As String) As SqlCommand
        PackingListFileGetOne = New SqlCommand
        With PackingListFileGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingListFileGetOne"
            With .Parameters
                .Add("@PLF_ID", SqlDbType.VarChar, 100).Value = PackingListFileID
            End With
        End With
    End Function

    ''' <summary>
    ''' Builds the filtered packing list file search. Every filter is always sent, so the caller
    ''' must supply a value for each, even those it does not intend to filter on. How an unused
    ''' filter is expressed is defined by the procedure.
    ''' </summary>
    Public Function PackingListFileList(ByVal StatusCode As String, _
                                       ByVal PackingNum As String, _
                                       ByVal CreateTime As Date, _
                                       ByVal LastUpdTime As Date, _
                                       ByVal PrintNum As String, _
                                       ByVal IsMoreETD As Integer, _
                                       ByVal BLNum As String) As SqlCommand


        PackingListFileList = New SqlCommand

        With PackingListFileList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingListFileList"
            With .Parameters
                .Add("@StatusCode", SqlDbType.VarChar, 100).Value = StatusCode
                .Add("@PackingNum", SqlDbType.VarChar, 100).Value = PackingNum
                ' The size argument has no effect on DateTime parameters, which are fixed-length.
                ' The full date and time of CreateTime and LastUpdTime are sent.
                .Add("@CreateTime", SqlDbType.DateTime, 10).Value = CreateTime
                .Add("@LastUpdTime", SqlDbType.DateTime, 10).Value = LastUpdTime
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
                ' IsMoreETD is an Integer flag passed straight through. Its meaning for the result
                ' set is defined inside the procedure.
                .Add("@IsMoreETD", SqlDbType.Int).Value = IsMoreETD
                .Add("@BLNum", SqlDbType.NVarChar, 100).Value = BLNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum

            End With
        End With
    End Function

    Public Function PackingListFileSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        PackingListFileSave = New SqlCommand
        With PackingListFileSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingListFileSave"
            With .Parameters

                .Add("@PLF_ID", SqlDbType.NVarChar, 200).Value = aoDRV("PLF_ID")
                ' With InputOutput, the value sent is the row's current PLF_ID and the value read
                ' back after execution is whatever the procedure leaves in it. Reading it before
                ' execution just returns the input.
                .Item("@PLF_ID").Direction = ParameterDirection.InputOutput '返回值

                .Add("@PLF_PackingListNum", SqlDbType.NVarChar, 200).Value = aoDRV("PLF_PackingListNum")

                ' The line number is round-tripped the same way as the ID. A caller adding a new
                ' line can copy the returned number into its row after the save.
                .Add("@PLF_LineNum", SqlDbType.Int).Value = aoDRV("PLF_LineNum")
                .Item("@PLF_LineNum").Direction = ParameterDirection.InputOutput
                .Add("@PLF_Desc", SqlDbType.NVarChar, 200).Value = aoDRV("PLF_Desc")

                .Add("@PLF_StatusCode", SqlDbType.NVarChar, 200).Value = aoDRV("PLF_StatusCode")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = [Login].UserID
                ' The row version column is named PLF_RowVersion in the row, but the parameter is
                ' the generic @RowVersion expected by this procedure.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PLF_RowVersion")
                .Add("@SaveMode", SqlDbType.VarChar, 100).Value = asSaveMode
            End With
        End With
    End Function

    ''' <summary>
    ''' Posts an overseas delivery by its number and records the acting user. The ActionBy size here
    ''' is 100, wider than the 10 used by the save procedures.
    ''' </summary>
    Public Function OverSeaDeliveryPost(ByVal OSD_NUM As String) As SqlCommand
        OverSeaDeliveryPost = New SqlCommand
        With OverSeaDeliveryPost
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryPost"
            With .Parameters
                .Add("@OSD_Num", SqlDbType.VarChar, 100).Value = OSD_NUM
                .Add("@ActionBy", SqlDbType.VarChar, 100).Value = [Login].UserID
            End With
        End With
    End Function
    ''' <summary>
    ''' Amends an overseas delivery, taking the same two inputs as the post call.
    ''' </summary>
    Public Function OverSeaDeliveryAmend(ByVal OSD_NUM As String) As SqlCommand
        OverSeaDeliveryAmend = New SqlCommand
        With OverSeaDeliveryAmend
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryAmend"
            With .Parameters
                .Add("@OSD_Num", SqlDbType.VarChar, 100).Value = OSD_NUM
                .Add("@ActionBy", SqlDbType.VarChar, 100).Value = [Login].UserID
            End With
        End With
    End Function
    ''' <summary>
    ''' Deletes an overseas delivery by number, again with only the number and acting user.
    ''' </summary>
    Public Function OverSeaDeliveryDelete(ByVal OSD_NUM As String) As SqlCommand
        OverSeaDeliveryDelete = New SqlCommand
        With OverSeaDeliveryDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryDelete"
            With .Parameters
                .Add("@OSD_Num", SqlDbType.VarChar, 100).Value = OSD_NUM
                .Add("@ActionBy", SqlDbType.VarChar, 100).Value = [Login].UserID
            End With
        End With
    End Function

#End Region

#Region "Returns list of shipping schedule"

    ''' <summary>
    ''' Builds the shipping schedule query. The date bounds arrive as strings and are converted to
    ''' DateTime only when the command executes. Each string must therefore parse as a date under
    ''' the current culture, or execution fails with a conversion error rather than this function.
    ''' </summary>
    Public Function ShippingScheduleList(ByVal asPrintNum As String, ByVal asFinishDateFrom As String, ByVal asFinishDateTo As String, ByVal asDeadlineFrom As String, ByVal asDeadlineTo As String, ByVal IsNeedDeadLine As Boolean)
        ShippingScheduleList = New SqlCommand
        With ShippingScheduleList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShippingScheduleList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' A value such as "2023-04-01" converts cleanly. A blank string does not convert,
                ' so callers must pass a real date or set the parameter to DBNull before
                ' executing.
                .Add("@FinishDateFrom", SqlDbType.DateTime).Value = asFinishDateFrom
                .Add("@FinishDateTo", SqlDbType.DateTime).Value = asFinishDateTo
                .Add("@DeadlineFrom", SqlDbType.DateTime).Value = asDeadlineFrom
                .Add("@DeadlineTo", SqlDbType.DateTime).Value = asDeadlineTo
                ' IsNeedDeadLine is sent as a bit (True as 1, False as 0). How it interacts with
                ' the deadline range is decided by the procedure.
                .Add("@IsNeedDeadLine", SqlDbType.Bit).Value = IsNeedDeadLine
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum

            End With
        End With
    End Function

#End Region

#Region "Returns list of ShipInstNum"
    Public Function InPhase4PCPCustConsignee(ByVal OSD_NUM As String) As SqlCommand
        InPhase4PCPCustConsignee = New SqlCommand
        With InPhase4PCPCustConsignee
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InPhase4PCPCustConsignee"
            With .Parameters
                .Add("@PackinglistNum", SqlDbType.VarChar, 100).Value = OSD_NUM
            End With
        End With
    End Function
#End Region

#Region "Returns list of Billings"
    ''' <summary>
    ''' Saves one billing line of a packing list. The pair of OSDB_PackingListNum and OSDB_LineNum
    ''' identifies the line, and the acting user and row version come from the session and the row
    ''' respectively.
    ''' </summary>
    Public Function OverSeaDeliveryBillingsSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        OverSeaDeliveryBillingsSave = New SqlCommand
        With OverSeaDeliveryBillingsSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsSave"
            With .Parameters
                .Add("@OSDB_PackingListNum", SqlDbType.NVarChar, 100).Value = aoDRV("OSDB_PackingListNum")
                .Add("@OSDB_LineNum", SqlDbType.Int).Value = aoDRV("OSDB_LineNum")
                ' InputOutput lets the procedure return a line number. After executing an insert,
                ' the caller reads the parameter's Value to learn which line was written.
                .Item("@OSDB_LineNum").Direction = ParameterDirection.InputOutput
                .Add("@OSDB_inVoiceNo", SqlDbType.NVarChar, 100).Value = aoDRV("OSDB_inVoiceNo")
                ' Date cells that are DBNull go to the server as NULL. Non-null cells must hold
                ' values convertible to DateTime.
                .Add("@OSDB_InVoiceDate", SqlDbType.DateTime).Value = aoDRV("OSDB_InVoiceDate")
                .Add("@OSDB_DueDate", SqlDbType.DateTime).Value = aoDRV("OSDB_DueDate")

                .Add("@OSDB_CurrencyCode", SqlDbType.NVarChar, 200).Value = aoDRV("OSDB_CurrencyCode")
                ' Decimal is sent without explicit precision or scale, so those are taken from the
                ' value itself. For example, 1234.50 is transmitted with scale 2.
                .Add("@OSDB_TotalAmount", SqlDbType.Decimal).Value = aoDRV("OSDB_TotalAmount")
                .Add("@OSDB_ValueAddedTax", SqlDbType.Decimal).Value = aoDRV("OSDB_ValueAddedTax")
                .Add("@OSDB_Remark", SqlDbType.NVarChar, 200).Value = aoDRV("OSDB_Remark")
                ' The three flags are Bit parameters. Each row cell must be Boolean-convertible or
                ' DBNull.
                .Add("@OSDB_IsMonthlyPay", SqlDbType.Bit).Value = aoDRV("OSDB_IsMonthlyPay")
                .Add("@OSDB_IsOriginal", SqlDbType.Bit).Value = aoDRV("OSDB_IsOriginal")
                .Add("@OSDB_IsWeightApport", SqlDbType.Bit).Value = aoDRV("OSDB_IsWeightApport")
                .Add("@OSDB_SendOutDate", SqlDbType.DateTime).Value = aoDRV("OSDB_SendOutDate")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = [Login].UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OSDB_RowVersion")
                .Add("@SaveMode", SqlDbType.NVarChar, 100).Value = asSaveMode

            End With
        End With
    End Function
    ''' <summary>
    ''' Lists every billing line of one packing list in the session language.
    ''' </summary>
    Public Function OverSeaDeliveryBillingsGetAll(ByVal PackingListNum As String) As SqlCommand
        OverSeaDeliveryBillingsGetAll = New SqlCommand
        With OverSeaDeliveryBillingsGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsGetAll"
            With .Parameters
                .Add("@OSDB_PackingListNum", SqlDbType.NVarChar, 100).Value = PackingListNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum
            End With
        End With
    End Function
    ''' <summary>
    ''' Fetches one billing line by packing list number and line number. The integer line number is
    ''' transmitted through a character parameter, e.g. 3 as "3".
    ''' </summary>
    Public Function OverSeaDeliveryBillingsGetOne(ByVal PackingListNum As String, ByVal LineNum As Integer) As SqlCommand
        OverSeaDeliveryBillingsGetOne = New SqlCommand
        With OverSeaDeliveryBillingsGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsGetOne"
            With .Parameters
                .Add("@OSDB_PackingListNum", SqlDbType.NVarChar, 100).Value = PackingListNum
                .Add("@OSDB_LineNum", SqlDbType.NVarChar, 100).Value = LineNum
            End With
        End With
    End Function
    ''' <summary>
    ''' Deletes one billing line by its key pair. No acting user is passed, unlike the
    ''' delivery-level delete.
    ''' </summary>
    Public Function OverSeaDeliveryBillingsDelete(ByVal PackingListNum As String, ByVal LineNo As Integer) As SqlCommand
        OverSeaDeliveryBillingsDelete = New SqlCommand
        With OverSeaDeliveryBillingsDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsDelete"
            With .Parameters
                .Add("@OSDB_PackingListNum", SqlDbType.VarChar, 100).Value = PackingListNum
                .Add("@OSDB_LineNum", SqlDbType.Int).Value = LineNo
            End With
        End With
    End Function
#End Region

#Region "Returns Closeing Date"
    ''' <summary>
    ''' Fetches one supplier profile by code. The session language is sent through a VarChar
    ''' parameter, so a LangSeqNum of 2 is transmitted as "2".
    ''' </summary>
    Public Function SuppProfileGetOne(ByVal Code As String) As SqlCommand
        SuppProfileGetOne = New SqlCommand
        With SuppProfileGetOne

            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppProfileGetOne"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.VarChar, 100).Value = [Login].LangSeqNum
                .Add("@SUPP_Code", SqlDbType.VarChar, 100).Value = Code
            End With
        End With
    End Function
    Public Function SuppProfileGetAll(ByVal Code As String) As SqlCommand
        SuppProfileGetAll = New SqlCommand
        With SuppProfileGetAll

            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppProfileGetAll"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.VarChar, 100).Value = [Login].LangSeqNum
                .Add("@SUPP_Name", SqlDbType.VarChar, 100).Value = Code
            End With
        End With
    End Function
#End Region
#Region "Invoice In To Out"
    ''' <summary>
    ''' Takes no parameters. The result depends only on the procedure and the current database
    ''' state.
    ''' </summary>
    Public Function OverSeaDeliveryBillingsGet4To() As SqlCommand
        OverSeaDeliveryBillingsGet4To = New SqlCommand
        With OverSeaDeliveryBillingsGet4To
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsGet4To"
        End With
    End Function
    ''' <summary>
    ''' Another parameterless query, paired with the one above.
    ''' </summary>
    Public Function OverSeaDeliveryBillingsGet4In() As SqlCommand
        OverSeaDeliveryBillingsGet4In = New SqlCommand
        With OverSeaDeliveryBillingsGet4In
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsGet4In"
        End With
    End Function
    ''' <summary>
    ''' Fetches a single billing line for the inbound side, keyed by packing list number and line
    ''' number.
    ''' </summary>
    Public Function OverSeaDeliveryBillingsGet4InTo(ByVal PackingListNum As String, ByVal LineNum As Integer) As SqlCommand
        OverSeaDeliveryBillingsGet4InTo = New SqlCommand
        With OverSeaDeliveryBillingsGet4InTo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsGet4InTo"
            With .Parameters
                .Add("@PackingListNum", SqlDbType.VarChar, 100).Value = PackingListNum
                .Add("@LineNum", SqlDbType.Int).Value = LineNum
            End With
        End With
    End Function
    ''' <summary>
    ''' Fetches a single billing line for the outbound side, with the same key pair as the inbound
    ''' query.
    ''' </summary>
    Public Function OverSeaDeliveryBillingsGet4OutTo(ByVal PackingListNum As String, ByVal LineNum As Integer) As SqlCommand
        OverSeaDeliveryBillingsGet4OutTo = New SqlCommand
        With OverSeaDeliveryBillingsGet4OutTo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsGet4OutTo"
            With .Parameters
                .Add("@PackingListNum", SqlDbType.VarChar, 100).Value = PackingListNum
                .Add("@LineNum", SqlDbType.Int).Value = LineNum
            End With
        End With
    End Function
#End Region

#Region "OverSeaDeliveryBillings Report"
    Public Function OverSeaDeliveryBillingsGet4Report()
        OverSeaDeliveryBillingsGet4Report = New SqlCommand
        With OverSeaDeliveryBillingsGet4Report
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsGet4Report"
            With .Parameters
                ' The user ID is sent as @UserName, so the procedure receives the login ID rather
                ' than a display name.
                .Add("@UserName", SqlDbType.VarChar, 100).Value = [Login].UserID
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum
            End With
        End With
    End Function
    ''' <summary>
    ''' Runs a parameterless delete procedure. What it removes is decided entirely server-side, so
    ''' callers should execute it only at the point in their flow where that removal is intended.
    ''' </summary>
    Public Function OverSeaDeliveryBillingsInToDelete()
        OverSeaDeliveryBillingsInToDelete = New SqlCommand
        With OverSeaDeliveryBillingsInToDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryBillingsInToDelete"
        End With
    End Function
#End Region

#Region "OverSeaDeliverySubstituted"
    ''' <summary>
    ''' Fetches one substituted-delivery line. The line number is sent as a TinyInt, so only values
    ''' 0–255 can be transmitted. For example, 300 fails at execution with an overflow.
    ''' </summary>
    Public Function OverSeaDeliverySubstitutedGetOne(ByVal PackingList As String, ByVal LineNo As Integer)
        OverSeaDeliverySubstitutedGetOne = New SqlCommand
        With OverSeaDeliverySubstitutedGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliverySubstitutedGetOne"
            With .Parameters
                .Add("@OSD_Num", SqlDbType.VarChar, 100).Value = PackingList
                .Add("@LineNum", SqlDbType.TinyInt).Value = LineNo
            End With
        End With
    End Function
    ''' <summary>
    ''' Lists all substituted-delivery lines of one delivery number in the session language.
    ''' </summary>
    Public Function OverSeaDeliverySubstitutedGetAll(ByVal PackingList As String)
        OverSeaDeliverySubstitutedGetAll = New SqlCommand
        With OverSeaDeliverySubstitutedGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliverySubstitutedGetAll"
            With .Parameters
                .Add("@OSD_Num", SqlDbType.VarChar, 100).Value = PackingList
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = [Login].LangSeqNum
            End With
        End With
    End Function
#End Region

End Module
End Namespace
