' Builds stored-procedure commands for job-order quality certificates, sample borrowing, machine
' and machine-type enquiries, planning messages and fail records, without running any of them.
' Each function creates a new SqlCommand, sets the procedure name, adds typed parameters and
' returns the command with no connection attached. The caller must then assign a connection,
' execute the command and dispose of it. Values from Login (user, company, language) are read when
' the command is built, so the command carries the session values current at that moment. The save
' builders copy fixed column names out of a DataRowView and mark the record key InputOutput, so
' the caller can read the key back after executing.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp03

#Region "Quality Certification"

    'dflQC.ascx, JOQualityCertEntry.aspx
    Public Function JOQualityCertPost(ByVal asJOQCNum As String) As SqlCommand

        ' Each call returns its own command object, so separate calls share no parameter state.
        ' Ownership passes to the caller, which must set Connection (and Transaction, if any)
        ' before executing.
        Dim loCmd As New SqlCommand
        With loCmd
            ' With StoredProcedure, CommandText is the procedure name and SqlClient sends the
            ' parameters by name. The order of the Add calls below therefore does not matter to
            ' the procedure.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOQualityCertPost"
            With .Parameters
                .Add("@JOQCNum", SqlDbType.VarChar, 30).Value = asJOQCNum
                ' The acting user is taken from the login session at build time and never from an
                ' argument, so the caller cannot override who is recorded.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd

    End Function
    'dflQC.ascx, JOQualityCertEntry.aspx
    Public Function JOQualityCertVoid(ByVal asJOQCNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' This differs from JOQualityCertPost only in the procedure name; both send the same
            ' two parameters.
            .CommandText = "JOQualityCertVoid"
            With .Parameters
                .Add("@JOQCNum", SqlDbType.VarChar, 30).Value = asJOQCNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd

    End Function
    'dflQC.ascx
    Public Function JOQualityCertList(ByVal asStatusCode As String, _
                                 ByVal asJOQCNum As String, _
                                 ByVal asPrintNum As String, _
                                 ByVal asPrintName As String, _
                                 ByVal asSignOnFrom As String, _
                                 ByVal asSignOnTo As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOQualityCertList"
            With .Parameters
                ' TinyInt holds 0 to 255, so a language number outside that range fails when the
                ' command is executed, not here.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                ' If an argument is Nothing, SqlClient does not send that parameter at all. The
                ' procedure then uses its own default, or raises a missing-parameter error if it
                ' has none.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@JOQCNum", SqlDbType.VarChar, 30).Value = asJOQCNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' The print name is NVarChar, so it keeps Unicode text, while the numbers and
                ' codes are VarChar. SqlClient cuts longer values down to the declared size (50
                ' characters here).
                .Add("@PrintName", SqlDbType.NVarChar, 50).Value = asPrintName
                ' The date bounds arrive as strings but are typed DateTime, so SqlClient converts
                ' them only at execution time. A string that cannot be converted makes the Execute
                ' call throw, not this function.
                .Add("@SignOnFrom", SqlDbType.DateTime).Value = asSignOnFrom
                .Add("@SignOnTo", SqlDbType.DateTime).Value = asSignOnTo

            End With
        End With
        Return loCmd

    End Function
    'dflQC.ascx, JOQualityCertEntry.aspx
    Public Function JOQualityCertSave(ByVal aoDRV As DataRowView, _
                                 ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOQualityCertSave"
            With .Parameters
                ' The certificate number comes from the row being saved. Because of the next line,
                ' the same parameter also returns whatever number the procedure writes back.
                .Add("@JOQCNum", SqlDbType.VarChar, 30).Value = aoDRV("JOQC_JOQCNum")
                ' After ExecuteNonQuery the caller can read Parameters("@JOQCNum").Value for the
                ' resulting number. If a data reader is used instead, that output value is only
                ' filled in once the reader is closed.
                .Item("@JOQCNum").Direction = ParameterDirection.InputOutput
                ' The company code comes from the login session, not from the row, so the row has
                ' no column for it.
                .Add("@Code", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOQC_PrintNum")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("JOQC_OrderDate")
                .Add("@Location", SqlDbType.VarChar, 15).Value = aoDRV("JOQC_Location")
                .Add("@JOQCDate", SqlDbType.DateTime).Value = aoDRV("JOQC_JOQCDate")
                ' The JOQC_Qty column is sent as @SignQty. Decimal is added with no precision or
                ' scale, so SqlClient infers both from the value being sent.
                .Add("@SignQty", SqlDbType.Decimal).Value = aoDRV("JOQC_Qty")
                .Add("@UOM", SqlDbType.VarChar, 10).Value = aoDRV("JOQC_UOM")
                .Add("@OweQty", SqlDbType.Decimal).Value = aoDRV("JOQC_OweQty")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("JOQC_Remark")
                ' A DBNull in any of these columns is passed through as SQL NULL. A column name
                ' missing from the view makes the indexer throw while the command is being built.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JOQC_StatusCode")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Timestamp is SQL Server's 8-byte rowversion. The value read with the row is
                ' handed back unchanged for the procedure to use.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOQC_RowVersion")
                ' Char(10) is fixed length, so a shorter save-mode string reaches the procedure
                ' space-padded to 10 characters.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd

    End Function

    'dflQC.ascx, JOQualityCertEntry.aspx
    Public Function JOQualityCertGetOne(ByVal asJOQCNum As String) As SqlCommand

        ' Only the key and the session language are sent; the procedure decides the shape of the
        ' returned row.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOQualityCertGetOne"
            With .Parameters
                .Add("@JOQCNum", SqlDbType.VarChar, 30).Value = asJOQCNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function


#End Region


#Region "Sample Borrow"

    'dflSB.ascx, JOSampleBorrowEntry.aspx
    Public Function JOSampleBorrowDel(ByVal asJOBSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSampleBorrowDel"
            With .Parameters
                ' The argument is named asJOBSNum but is sent as @JOSBNum. Only the parameter name
                ' matters to the procedure.
                .Add("@JOSBNum", SqlDbType.VarChar, 30).Value = asJOBSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd

    End Function
    'dflSB.ascx, JOSampleBorrowEntry.aspx
    Public Function JOSampleBorrowVoid(ByVal asJOBSNum As String) As SqlCommand

        ' The void builder takes the same single key plus acting user as JOSampleBorrowDel and
        ' JOSampleBorrowPost; only the procedure name differs.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSampleBorrowVoid"
            With .Parameters
                .Add("@JOSBNum", SqlDbType.VarChar, 30).Value = asJOBSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd

    End Function
    'dflSB.ascx, JOSampleBorrowEntry.aspx
    Public Function JOSampleBorrowPost(ByVal asJOBSNum As String) As SqlCommand

        ' Posting sends just the number and the user, so any state the procedure checks is read on
        ' the server, not from the client row.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSampleBorrowPost"
            With .Parameters
                .Add("@JOSBNum", SqlDbType.VarChar, 30).Value = asJOBSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' This builder filters quality certificates by print number and status and also sends the
    ''' session language. It sits in this region even though it targets the JOQualityCert
    ''' procedures.
    ''' </summary>
    Public Function JOQualityCertListCombo(ByVal asPrintNum As String, ByVal asStatusCode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOQualityCertListCombo"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' The language number is added last, which is harmless because parameters bind by
                ' name.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function


    'dfsSB.ascx
    Public Function JOSampleBorrowList(ByVal asStatusCode As String, _
                                 ByVal asJOSBNum As String, _
                                 ByVal asPrintNum As String, _
                                 ByVal asPrintName As String, _
                                 ByVal asBorrowPerson As String, _
                                 ByVal asJOQCNum As String, _
                                 ByVal asBorrowOnFrom As String, _
                                 ByVal asBorrowOnTo As String, _
                                 ByVal asReturnOnFrom As String, _
                                 ByVal asReturnOnTo As String) As SqlCommand

        ' This search builder takes ten string filters; any left as Nothing is simply not sent, as
        ' in JOQualityCertList.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSampleBorrowList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@JOSBNum", SqlDbType.VarChar, 30).Value = asJOSBNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 50).Value = asPrintName
                ' The borrower is VarChar(10), shorter than the NVarChar(50) person filter in
                ' PlanningMsgMasterList, so longer input is cut to 10 characters.
                .Add("@BorrowPerson", SqlDbType.VarChar, 10).Value = asBorrowPerson
                .Add("@JOQCNum", SqlDbType.VarChar, 30).Value = asJOQCNum
                ' The borrow and return ranges are four separate DateTime bounds, each converted
                ' from its string only at execution time.
                .Add("@BorrowOnFrom", SqlDbType.DateTime).Value = asBorrowOnFrom
                .Add("@BorrowOnTo", SqlDbType.DateTime).Value = asBorrowOnTo
                .Add("@ReturnOnFrom", SqlDbType.DateTime).Value = asReturnOnFrom
                .Add("@ReturnOnTo", SqlDbType.DateTime).Value = asReturnOnTo

            End With
        End With
        Return loCmd

    End Function
    'dflSB.ascx, JOSampleBorrowEntry.aspx
    Public Function JOSampleBorrowSave(ByVal aoDRV As DataRowView, _
                             ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSampleBorrowSave"
            With .Parameters
                ' The borrow number is read from the row and, through the next line, is also
                ' returned by the procedure after execution.
                .Add("@JOSBNum", SqlDbType.VarChar, 30).Value = aoDRV("JOSB_JOSBNum")
                ' Read Parameters("@JOSBNum").Value after executing to get the resulting number,
                ' the same way as in JOQualityCertSave.
                .Item("@JOSBNum").Direction = ParameterDirection.InputOutput
                .Add("@Code", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOSB_PrintNum")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("JOSB_OrderDate")
                ' The related quality certificate number is saved with the borrow record, using
                ' the same VarChar(30) width as @JOQCNum elsewhere.
                .Add("@JOQCNum", SqlDbType.VarChar, 30).Value = aoDRV("JOSB_JOQCNum")
                ' The row columns use the spelling "Borrowed" (JOSB_BorrowedPerson,
                ' JOSB_BorrowedDate) while the parameters use "Borrow". Renaming either side
                ' breaks this mapping.
                .Add("@BorrowPerson", SqlDbType.VarChar, 10).Value = aoDRV("JOSB_BorrowedPerson")
                .Add("@BorrowDate", SqlDbType.DateTime).Value = aoDRV("JOSB_BorrowedDate")
                .Add("@BorrowQty", SqlDbType.Decimal).Value = aoDRV("JOSB_BorrowQty")
                ' The return date and return quantity come from the same row as the borrow fields.
                ' Any of them holding DBNull is sent as SQL NULL.
                .Add("@ReturnDate", SqlDbType.DateTime).Value = aoDRV("JOSB_ReturnDate")
                .Add("@ReturnQty", SqlDbType.Decimal).Value = aoDRV("JOSB_ReturnQty")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("JOSB_Remark")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JOSB_StatusCode")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row's rowversion is passed back as it was read, just as in
                ' JOQualityCertSave.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOSB_RowVersion")
                ' The save mode is Char(10) here too, so a short mode string arrives space-padded.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd

    End Function

    'dflSB.ascx, JOSampleBorrowEntry.aspx
    Public Function JOSampleBorrowGetOne(ByVal asJOSBNum As String) As SqlCommand

        ' The number plus the session language is all the procedure receives to return one borrow
        ' record.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSampleBorrowGetOne"
            With .Parameters
                .Add("@JOSBNum", SqlDbType.VarChar, 30).Value = asJOSBNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function

#End Region

#Region "Enquiry by Machine"

    ''' <summary>
    ''' Of the per-machine enquiry builders, this list and EnquirybyJob are the only ones that also
    ''' send the session language.
    ''' </summary>
    Public Function EnquirybyMachList(ByVal asMachineCode As String, _
                                ByVal asEnquiryDateFrom As String, _
                                ByVal asEnquiryDateTo As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachList"
            With .Parameters
                ' The machine code is VarChar(30); EnquirybyMachChart and EnquirybyMachGetStat use
                ' the same width.
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode
                .Add("@EnquiryDateFrom", SqlDbType.DateTime).Value = asEnquiryDateFrom
                .Add("@EnquiryDateTo", SqlDbType.DateTime).Value = asEnquiryDateTo
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function

    Public Function EnquirybyJob(ByVal asPrintNum As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' The procedure name does not follow the function name. Callers looking for
            ' "EnquirybyJob" on the server will find RPX_AllRoutingInPrintNumChart instead.
            .CommandText = "RPX_AllRoutingInPrintNumChart"
            With .Parameters
                ' The print number is VarChar(15), the same width used for @PrintNum throughout
                ' this module.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' The chart builder takes the same machine and date range as EnquirybyMachList but sends no
    ''' language number.
    ''' </summary>
    Public Function EnquirybyMachChart(ByVal asMachineCode As String, _
                                ByVal asEnquiryDateFrom As String, _
                                ByVal asEnquiryDateTo As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachChart"
            With .Parameters
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode
                .Add("@EnquiryDateFrom", SqlDbType.DateTime).Value = asEnquiryDateFrom
                .Add("@EnquiryDateTo", SqlDbType.DateTime).Value = asEnquiryDateTo
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' This builder takes a single enquiry date rather than a from/to range.
    ''' </summary>
    Public Function EnquirybyMachJobChart(ByVal asMachineCode As String, _
                                ByVal asEnquiryDate As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachJobChart"
            With .Parameters
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode
                ' The single date string is converted to DateTime only when the command runs.
                .Add("@EnquiryDate", SqlDbType.DateTime).Value = asEnquiryDate
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' The statistics builder uses the same three inputs as EnquirybyMachChart; only the procedure
    ''' name differs.
    ''' </summary>
    Public Function EnquirybyMachGetStat(ByVal asMachineCode As String, _
                                ByVal asEnquiryDateFrom As String, _
                                ByVal asEnquiryDateTo As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachGetStat"
            With .Parameters
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode
                .Add("@EnquiryDateFrom", SqlDbType.DateTime).Value = asEnquiryDateFrom
                .Add("@EnquiryDateTo", SqlDbType.DateTime).Value = asEnquiryDateTo
            End With
        End With
        Return loCmd

    End Function

#End Region

#Region "Enquiry by Machine Type"

    Public Function EnquirybyMachTypeMachChart(ByVal asMachineType As String, _
                                ByVal asEnquiryDate As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachTypeMachChart"
            With .Parameters
                .Add("@MachineTypeCode", SqlDbType.VarChar, 30).Value = asMachineType
                .Add("@EnquiryDate", SqlDbType.DateTime).Value = asEnquiryDate
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' This is the same range-based shape as EnquirybyMachGetStat, but keyed by machine type
    ''' instead of a single machine.
    ''' </summary>
    Public Function EnquirybyMachTypeGetStat(ByVal asMachineTypeCode As String, _
                                 ByVal asEnquiryDateFrom As String, _
                                 ByVal asEnquiryDateTo As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachTypeGetStat"
            With .Parameters
                .Add("@MachineTypeCode", SqlDbType.VarChar, 30).Value = asMachineTypeCode
                .Add("@EnquiryDateFrom", SqlDbType.DateTime).Value = asEnquiryDateFrom
                .Add("@EnquiryDateTo", SqlDbType.DateTime).Value = asEnquiryDateTo
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' The production list and the schedule list below send identical parameters, including the
    ''' session language; only the procedure names differ.
    ''' </summary>
    Public Function EnquirybyMachTypeProductionList(ByVal asMachineTypeCode As String, _
                            ByVal asEnquiryDateFrom As String, _
                            ByVal asEnquiryDateTo As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachTypeProductionList"
            With .Parameters
                .Add("@MachineTypeCode", SqlDbType.VarChar, 30).Value = asMachineTypeCode
                .Add("@EnquiryDateFrom", SqlDbType.DateTime).Value = asEnquiryDateFrom
                .Add("@EnquiryDateTo", SqlDbType.DateTime).Value = asEnquiryDateTo
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' The inputs are the same as EnquirybyMachTypeProductionList, so a caller can build both from
    ''' one set of filter values.
    ''' </summary>
    Public Function EnquirybyMachTypeScheduleList(ByVal asMachineTypeCode As String, _
                            ByVal asEnquiryDateFrom As String, _
                            ByVal asEnquiryDateTo As String) As SqlCommand

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachTypeScheduleList"
            With .Parameters
                .Add("@MachineTypeCode", SqlDbType.VarChar, 30).Value = asMachineTypeCode
                .Add("@EnquiryDateFrom", SqlDbType.DateTime).Value = asEnquiryDateFrom
                .Add("@EnquiryDateTo", SqlDbType.DateTime).Value = asEnquiryDateTo
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function

    ''' <summary>
    ''' The declared return type is Object, so callers must cast the result to SqlCommand before
    ''' setting a connection or reading parameters.
    ''' </summary>
    Public Function EnquirybyMachTypeChart(ByVal asMachineType As String, _
                                ByVal asEnquiryDateFrom As String, _
                                ByVal asEnquiryDateTo As String) As Object

        '1.2.2a-D-t Enquiry by Machine
        Dim loCmdLst As New SqlCommand
        With loCmdLst
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnquirybyMachTypeChart"
            With .Parameters
                .Add("@MachineTypeCode", SqlDbType.VarChar, 30).Value = asMachineType
                .Add("@EnquiryDateFrom", SqlDbType.DateTime).Value = asEnquiryDateFrom
                .Add("@EnquiryDateTo", SqlDbType.DateTime).Value = asEnquiryDateTo
            End With
        End With
        ' The object returned is still a SqlCommand, built exactly like the others.
        Return loCmdLst

    End Function

#End Region

#Region "Planning Message"

    'dflPM.ascx
    Public Function PlanningMsgMasterSave(ByVal aoDRV As DataRowView, _
                                 ByVal asSaveMode As String) As SqlCommand


        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlanningMsgMasterSave"
            With .Parameters
                ' The master number is read from the row, and through the next line it is also
                ' returned by the procedure.
                .Add("@PMSNum", SqlDbType.VarChar, 30).Value = aoDRV("PMSM_PMSNum")
                .Item("@PMSNum").Direction = ParameterDirection.InputOutput
                ' The company code and acting user come from the login session rather than the
                ' row.
                .Add("@Code", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("PMSM_PrintNum")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The master's rowversion is taken from the row, unlike PlanningMsgDetSave, which
                ' always sends DBNull.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PMSM_RowVersion")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

            End With
        End With
        Return loCmd

    End Function

    'dflPM.ascx, PlanningMsgEntry.aspx
    Public Function PlanningMsgMasterGetOne(ByVal asPMSNum As String) As SqlCommand

        ' This fetch sends only the number, with no language, unlike PlanningMsgDetGetAll.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlanningMsgMasterGetOne"
            With .Parameters
                .Add("@PMSNum", SqlDbType.VarChar, 30).Value = asPMSNum
            End With
        End With
        Return loCmd

    End Function


    'dflPM.ascx, PlanningMsgEntry.aspx
    Public Function PlanningMsgDetGetAll(ByVal asPMSNum As String) As SqlCommand

        ' Details for one master number are fetched here, separately from PlanningMsgMasterGetOne,
        ' so callers run two commands to load a full message.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlanningMsgDetGetAll"
            With .Parameters
                .Add("@PMSNum", SqlDbType.VarChar, 30).Value = asPMSNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function


    'dflPM.ascx
    Public Function PlanningMsgDetDel(ByVal asPMSNum As String, _
                                 ByVal aiLineNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlanningMsgDetDel"
            With .Parameters
                .Add("@PMSNum", SqlDbType.VarChar, 30).Value = asPMSNum
                ' The Integer line number is sent as SmallInt (-32768 to 32767); a value such as
                ' 40000 fails at execution.
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd

    End Function

    'dflPM.ascx
    Public Function PlanningMsgMasterList(ByVal asPrintNum As String, _
                                ByVal asPrintName As String, _
                                ByVal asLastCreateOn As String, _
                                ByVal asLastCreateOnTo As String, _
                                ByVal asLastCreatePerson As String) As SqlCommand

        ' The signature lists the dates before the person, while the Add calls put the person
        ' first. This is harmless because stored-procedure parameters bind by name.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlanningMsgMasterList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 50).Value = asPrintName
                ' The creator filter is NVarChar(50), so Unicode names are kept.
                .Add("@LastCreatePerson", SqlDbType.NVarChar, 50).Value = asLastCreatePerson
                .Add("@LastCreateOn", SqlDbType.DateTime).Value = asLastCreateOn
                .Add("@LastCreateOnTo", SqlDbType.DateTime).Value = asLastCreateOnTo
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function


    'dflPM.ascx, PlanningMsgEntry.aspx
    Public Function PlanningMsgDetSave(ByVal aoDRV As DataRowView, _
                                 ByVal asSaveMode As String) As SqlCommand


        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlanningMsgDetSave"
            With .Parameters
                .Add("@PMSNum", SqlDbType.VarChar, 30).Value = aoDRV("PMSD_PMSNum")
                ' The line number comes from the row. Through the next line, the procedure can
                ' also write back the number it used.
                .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("PMSD_LineNum")
                ' After executing, read Parameters("@LineNum").Value to learn the line number the
                ' procedure settled on.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@PMTCode", SqlDbType.VarChar, 10).Value = aoDRV("PMSD_PMTCode")
                ' The PMSD_Desc column is sent as @Detail, limited to 500 Unicode characters.
                .Add("@Detail", SqlDbType.NVarChar, 500).Value = aoDRV("PMSD_Desc")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Unlike the other save builders, the save mode here is VarChar, so it is sent
                ' without padding.
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
                ' The rowversion is DBNull on every call, whatever the row holds, so no row
                ' version reaches this procedure.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = DBNull.Value
            End With
        End With
        Return loCmd

    End Function

    'dflPM.ascx, PlanningMsgEntry.aspx
    Public Function PlanningMsgTypeListCombo() As SqlCommand

        ' This is the only builder here with no parameters at all; the procedure receives neither
        ' a language number nor the user.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PlanningMsgTypeListCombo"
        End With
        Return loCmd

    End Function

#End Region

#Region "Fail Record"

    'dfiFR.ascx, FailRecordEntry.aspx
    Public Function FailRecordMasterDel(ByVal asFRNum As String) As SqlCommand

        ' Only the number and the acting user are sent; whatever delete rules apply are left to
        ' the procedure.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordMasterDel"
            With .Parameters
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = asFRNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd

    End Function

    'dfiFR.ascx, FailRecordEntry.aspx
    Public Function FailRecordMasterPost(ByVal asFRNum As String) As SqlCommand

        ' Posting a fail record takes the same two inputs as FailRecordMasterDel; only the
        ' procedure name differs.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailRecordMasterPost"
            With .Parameters
                .Add("@FRNum", SqlDbType.VarChar, 30).Value = asFRNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd

    End Function

#End Region

End Module
End Namespace
