' Builds SqlCommand objects, each preset to call one stored procedure by name, for enclosure notes
' and their AWB lines, CC recipients and e-mail lookups, large-vehicle lists and reports, and past
' order-count and sales-amount sheets. No function opens a connection or executes anything. Each
' returns a command with no Connection, so the caller must attach a connection (and any
' transaction), execute it, and then read result sets or output parameters. Several builders read
' shared state from the Login module when they are called: Login.UserID is the acting user and
' Login.LangSeqNum is the language selector, so both must be set before building. Because
' CommandType is StoredProcedure, every parameter name here must match the procedure's declared
' name exactly.
Imports System.Data
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp03

#Region "EnclosureNote"

#Region "EnclosureNote-ExcelUpload"

    ''' <summary>
    ''' Returns the AWB rows of one enclosure note. The reference is bound as VarChar(12), the width
    ''' used for note references throughout this module, and SqlParameter cuts a longer input string
    ''' to that size.
    ''' </summary>
    Public Function EnclosureNoteAWBGetAll(ByVal ENW_RefNo As String) As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteAWBGetAll"

        mySqlCmd.Parameters.Add("@ENW_RefNo", SqlDbType.VarChar, 12).Value = ENW_RefNo

        Return mySqlCmd
    End Function

#End Region


#End Region

    ''' <summary>
    ''' Builds the print-report command for one header reference. Unlike the listing builders
    ''' further down, it sends no LangSeqNum, only the reference.
    ''' </summary>
    Public Function PrnEnclosureNoteReport(ByVal ENH_RefNo As String) As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "PrnEnclosureNoteReport"

        mySqlCmd.Parameters.Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
        Return mySqlCmd
    End Function

    ''' <summary>
    ''' Pairs the VarChar note reference with a recipient text in NVarChar(60), so the recipient can
    ''' carry non-ASCII characters.
    ''' </summary>
    Public Function GetBasicByCompany(ByVal ENH_RefNo As String, ByVal ENH_To As String) As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "GetBasicByCompany"

        mySqlCmd.Parameters.Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
        mySqlCmd.Parameters.Add("@ENH_To", SqlDbType.NVarChar, 60).Value = ENH_To
        Return mySqlCmd
    End Function

    Public Function EnclosureNoteUpdate4Callanex(ByVal ENH_RefNo As String, ByVal ENH_SUPP_Code As String, _
                                      ByVal PickedUpOn As String, ByVal ENH_Curr_Code As String, ByVal ENH_EnclosureCode As String) As SqlClient.SqlCommand
        ' Updates an enclosure note header with supplier, pick-up time, currency and enclosure
        ' code, and records who made the change.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteUpdate4Callanex"

        With mySqlCmd.Parameters
            .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
            .Add("@ENH_SUPP_Code", SqlDbType.VarChar, 10).Value = ENH_SUPP_Code
            ' PickedUpOn arrives as a String but is bound to DateTime. SqlClient converts it only
            ' when the command runs, so text that is not a valid date fails at execution time
            ' rather than here.
            .Add("@PickedUpOn", SqlDbType.DateTime).Value = PickedUpOn
            ' VarChar(3) holds exactly a three-letter currency code.
            .Add("@ENH_Curr_Code", SqlDbType.VarChar, 3).Value = ENH_Curr_Code
            ' The last-update user is not a method argument. It is read from Login.UserID at the
            ' moment the command is built.
            .Add("@ENH_WHLastUpdBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@ENH_EnclosureCode", SqlDbType.VarChar, 15).Value = ENH_EnclosureCode
        End With
        Return mySqlCmd
    End Function

#Region "LargeVehicle"
    ''' <summary>
    ''' Summary list for one large-vehicle number. The parameter type comes from
    ''' EnumUDTType.ActionBy rather than a literal SqlDbType, the same as in the other large-vehicle
    ''' and delivery builders.
    ''' </summary>
    Public Function LargeVehicleSummList(ByVal LVD_LVNum As String) As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "LargeVehicleSummList"

        mySqlCmd.Parameters.Add("@LVD_LVNum", EnumUDTType.ActionBy).Value = LVD_LVNum

        Return mySqlCmd
    End Function
#End Region

    Public Function EnclosureNoteDTDelete(ByVal ENH_RefNo As String, ByVal END_LineNo As Short)
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteDTDelete"

        With mySqlCmd.Parameters
            .Add("@END_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
            .Add("@END_LineNo", SqlDbType.SmallInt).Value = END_LineNo
        End With
        Return mySqlCmd
    End Function

    Public Function EnclosureNoteAWBDelete(ByVal ENH_RefNo As String, ByVal ENW_LineNo As Short)
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteAWBDelete"
        With mySqlCmd.Parameters
            .Add("@ENW_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
            .Add("@ENW_LineNo", SqlDbType.SmallInt).Value = ENW_LineNo
        End With
        Return mySqlCmd
    End Function

    Public Function EnclosureNoteHDCopy(ByVal ENH_RefNo As String) As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteHDCopy"

        With mySqlCmd.Parameters
            .Add("@END_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
            .Add("@ENH_CreatedBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return mySqlCmd
    End Function

    Public Function DeliverToEnclosure(ByVal DMNum As String)
        ' Sends a delivery number and the current user, and receives a note reference back through
        ' @ENH_RefNo.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "DeliverToEnclosure"
        With mySqlCmd.Parameters
            .Add("@DMNum", EnumUDTType.ActionBy).Value = DMNum
            ' The initial value is only the input half of this InputOutput parameter. The
            ' 12-character size also bounds the reference read back after execution from
            ' mySqlCmd.Parameters("@ENH_RefNo").Value.
            .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ""
            ' Direction is changed after Add and must be set before the command runs; otherwise
            ' the procedure's value is not copied back into the parameter.
            .Item("@ENH_RefNo").Direction = ParameterDirection.InputOutput
            .Add("@CreateBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return mySqlCmd
    End Function

    Public Function GetEMailOfCreateBy(ByVal ENH_RefNo As String)
        ' Returns one address as an output value rather than a result set. The caller reads @EMail
        ' after execution, and the 200-character size limits how long the returned address can be.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "GetEMailOfCreateBy"
        With mySqlCmd.Parameters
            .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
            .Add("@EMail", SqlDbType.VarChar, 200).Value = ""
            .Item("@EMail").Direction = ParameterDirection.InputOutput
        End With
        Return mySqlCmd
    End Function

    Public Function GetEMailString4All(ByVal ENH_RefNo As String)
        ' Unlike GetEMailOfCreateBy, this declares no output parameter, so the address string must
        ' be read from the procedure's result set.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "GetEMailString4All"

        mySqlCmd.Parameters.Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
        Return mySqlCmd
    End Function

    Public Function EnclosureNoteToExcel(ByVal SDate As String, ByVal EDate As String, ByVal Supplier As String, ByVal Branch As String) As SqlClient.SqlCommand
        ' Export query for a date range, supplier and branch. SDate and EDate are strings bound to
        ' DateTime and are converted only at execution. Supplier is VarChar(100), Branch is
        ' NVarChar(10), and the language comes from Login.LangSeqNum.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteToExcel"

        With mySqlCmd.Parameters
            .Add("@SDate", SqlDbType.DateTime, 15).Value = SDate
            .Add("@EDate", SqlDbType.DateTime, 15).Value = EDate
            .Add("@Supplier", SqlDbType.VarChar, 100).Value = Supplier
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
            .Add("@Branch", SqlDbType.NVarChar, 10).Value = Branch
        End With

        Return mySqlCmd
    End Function

    Public Function getEnclosureInSurance(ByVal SDate As String, ByVal EDate As String, ByVal ENH_IsAbroad As Boolean, ByVal ENH_IsInterNal As Boolean, ByVal SUPP_Code As String) As SqlClient.SqlCommand
        ' Insurance listing filtered by date range, two Boolean flags and a supplier code. Each
        ' flag is sent as Bit (True becomes 1, False becomes 0), and the two are separate
        ' parameters, so any of the four True/False combinations can be requested.
        Dim mySqlCmd As New SqlCommand


        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "getEnclosureInSurance"

        With mySqlCmd.Parameters
            .Add("@SDate", SqlDbType.DateTime).Value = SDate
            .Add("@EDate", SqlDbType.DateTime).Value = EDate
            .Add("@ENH_IsAbroad", SqlDbType.Bit).Value = ENH_IsAbroad
            .Add("@ENH_IsInterNal", SqlDbType.Bit).Value = ENH_IsInterNal
            .Add("@SUPP_Code", SqlDbType.VarChar, 10).Value = SUPP_Code
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
        Return mySqlCmd
    End Function

#Region "Enclosure Printing"
    Public Function GetEnclosureSenderBind() As SqlClient.SqlCommand
        ' Takes no arguments; its only input is Login.LangSeqNum, read at build time.
        Dim mySqlCmd As New SqlCommand
        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "GetEnclosureSenderBind"
        mySqlCmd.Parameters.Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        Return mySqlCmd
    End Function
#End Region

#Region "LargeVehicleReport"
    Public Function LargeVehicleReportDetail(ByVal LVD_LVNum As String) As SqlClient.SqlCommand
        ' Detail report for a large-vehicle number, sent as @pLVD_LVNum with the
        ' EnumUDTType.ActionBy type, plus the session language.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "LargeVehicleReportDetail"

        With mySqlCmd.Parameters
            .Add("@pLVD_LVNum", EnumUDTType.ActionBy).Value = LVD_LVNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
        Return mySqlCmd
    End Function


    Public Function LargeVehicleReportSummary(ByVal LVD_LVNum As String) As SqlClient.SqlCommand
        ' Takes the same two inputs as LargeVehicleReportDetail and differs only in the procedure
        ' name, so both commands can be built from one vehicle number.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "LargeVehicleReportSummary"

        With mySqlCmd.Parameters
            .Add("@pLVD_LVNum", EnumUDTType.ActionBy).Value = LVD_LVNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
        Return mySqlCmd
    End Function
#End Region

#Region "EnclosureNoteCC"
    '---Modified on 20110325,Purpose: add email CC function for enclosurenote------------
    Public Function EnclosureNoteCCGetAll(ByVal ENW_RefNo As String) As SqlClient.SqlCommand
        ' Returns the CC rows of one note. The argument is named ENW_RefNo but is sent as
        ' @ENC_RefNo, the CC-table key.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteCCGetAll"

        mySqlCmd.Parameters.Add("@ENC_RefNo", SqlDbType.VarChar, 12).Value = ENW_RefNo

        Return mySqlCmd
    End Function

    Public Function EnclosureNoteCCAdd(ByVal ENC_RefNo As String, ByVal ENC_UserCode As String, ByVal ENC_CCTo As String) As SqlClient.SqlCommand
        ' Adds a CC entry made of a user code and a CC target of up to 50 characters. No line
        ' number is sent, whereas GetOne, Edit and Delete all address a line by reference plus
        ' line number.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteCCAdd"

        With mySqlCmd.Parameters

            .Add("@ENC_RefNo", SqlDbType.VarChar, 12).Value = ENC_RefNo
            .Add("@ENC_UserCode", SqlDbType.VarChar, 10).Value = ENC_UserCode
            .Add("@ENC_CCTo", SqlDbType.VarChar, 50).Value = ENC_CCTo

        End With

        Return mySqlCmd
    End Function

    Public Function EnclosureNoteCCGetOne(ByVal ENC_RefNo As String, ByVal ENC_LineNo As Integer) As SqlClient.SqlCommand
        ' Fetches one CC line by reference and Integer line number.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteCCGetOne"

        With mySqlCmd.Parameters
            .Add("@ENC_RefNo", SqlDbType.VarChar, 12).Value = ENC_RefNo
            .Add("@ENC_LineNo", SqlDbType.Int).Value = ENC_LineNo
        End With
        Return mySqlCmd
    End Function

    Public Function EnclosureNoteCCEdit(ByVal ENC_RefNo As String, ByVal ENC_LineNo As String, ByVal ENC_UserCode As String, ByVal ENC_CCTo As String) As SqlClient.SqlCommand
        ' ENC_LineNo is taken as a String but bound to Int. It is converted at execution, so text
        ' such as "3" works and non-numeric text fails at that point.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteCCEdit"

        With mySqlCmd.Parameters
            .Add("@ENC_RefNo", SqlDbType.VarChar, 12).Value = ENC_RefNo
            .Add("@ENC_LineNo", SqlDbType.Int).Value = ENC_LineNo
            .Add("@ENC_UserCode", SqlDbType.VarChar, 10).Value = ENC_UserCode
            .Add("@ENC_CCTo", SqlDbType.VarChar, 50).Value = ENC_CCTo
        End With
        Return mySqlCmd
    End Function

    Public Function EnclosureNoteCCDelete(ByVal ENC_RefNo As String, ByVal ENC_LineNo As Short) As SqlClient.SqlCommand
        ' The line number is taken as Short and widened into an Int parameter. Every Short fits,
        ' but a line number above 32767 cannot be passed through this builder.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteCCDelete"

        With mySqlCmd.Parameters
            .Add("@ENC_RefNo", SqlDbType.VarChar, 12).Value = ENC_RefNo
            .Add("@ENC_LineNo", SqlDbType.Int).Value = ENC_LineNo
        End With
        Return mySqlCmd
    End Function

    Public Function Employee4EnclosureNoteCCBind() As SqlClient.SqlCommand
        ' Employee list for picking CC recipients, driven only by the session language.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "Employee4EnclosureNoteCCBind"

        With mySqlCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
        Return mySqlCmd
    End Function
    '---End added on 20110325,Purpose: add email CC function for enclosurenote------------

    Public Function GetCustAddr4EnclosureNote(ByVal CUST_Code As String, ByVal CUST_Name As String, ByVal AddressLine As String) As SqlClient.SqlCommand
        ' Customer address lookup. The code is VarChar(10); the name and address line are
        ' NVarChar(60) and NVarChar(200), so non-ASCII text passes through unchanged.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "GetCustAddr4EnclosureNote"

        With mySqlCmd.Parameters
            .Add("@CUST_Code", SqlDbType.VarChar, 10).Value = CUST_Code
            .Add("@CUST_Name", SqlDbType.NVarChar, 60).Value = CUST_Name
            .Add("@AddressLine", SqlDbType.NVarChar, 200).Value = AddressLine
        End With
        Return mySqlCmd
    End Function

    Public Function EnclosureNote4Invoice(ByVal END_PrintNum As String) As SqlClient.SqlCommand
        ' Finds enclosure note data by print number (VarChar(10)) together with the session
        ' language.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNote4Invoice"

        With mySqlCmd.Parameters
            .Add("@END_PrintNum", SqlDbType.VarChar, 10).Value = END_PrintNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
        Return mySqlCmd
    End Function

#End Region

#Region "EnclosureEmail"

    Public Function EnclosureNoteIsEMail(ByVal ENH_RefNo As String) As SqlClient.SqlCommand
        ' Sends only the note reference and declares no output parameter, so whatever the
        ' procedure reports comes back in its result set.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "EnclosureNoteIsEMail"

        With mySqlCmd.Parameters
            .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
        End With
        Return mySqlCmd
    End Function
    'add 2012-03-15 
#Region "MAWB ETD CHANG SHEET"

    Public Function AccOrderbyDept_pastGetAll() As SqlClient.SqlCommand
        ' Loads past order counts by department. This builder and every other _GetAll builder in
        ' this region send no parameters at all.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyDept_pastGetAll"

        Return mySqlCmd
    End Function
    '--20140214 add ，purpose:提交后更新数据库----------
    Public Function AccOrderbyDept_past_inGetAll() As SqlClient.SqlCommand
        ' Has the same empty parameter list as AccOrderbyDept_pastGetAll; only the procedure name
        ' differs.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyDept_past_inGetAll"

        Return mySqlCmd
    End Function
    '--End----------
    Public Function AccOrderbyOffice_pastGetAll() As SqlClient.SqlCommand
        ' Office-level counterpart of the department loader, again with no parameters.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyOffice_pastGetAll"

        Return mySqlCmd
    End Function
    '--20140214 add ，purpose:提交后更新数据库----------
    Public Function AccOrderbyOffice_past_inGetAll() As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyOffice_past_inGetAll"

        Return mySqlCmd
    End Function
    '--End----------
    Public Function AccOrderbyST_pastGetAll() As SqlClient.SqlCommand
        ' Loader for the third grouping, whose update methods take paired base and _Ream values.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyST_pastGetAll"
        Return mySqlCmd
    End Function
    '--20140214 add ，purpose:提交后更新数据库----------
    Public Function AccOrderbyST_past_inGetAll() As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyST_past_inGetAll"
        Return mySqlCmd
    End Function
    '--End----------
    Public Function AccOrderbyDept_Past_Update(ByVal Europe As Integer, ByVal Special As Integer, ByVal AsiaPacific As Integer, ByVal Commercial As Integer, ByVal Shangha As Integer, ByVal USA As Integer) As SqlClient.SqlCommand
        ' Writes six department figures as Int. The argument Shangha is bound to @Shanghai, and
        ' only the SQL name is what the procedure sees.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyDept_Past_Update"

        With mySqlCmd.Parameters
            .Add("@Europe", SqlDbType.Int).Value = Europe
            .Add("@Special", SqlDbType.Int).Value = Special
            .Add("@AsiaPacific", SqlDbType.Int).Value = AsiaPacific
            .Add("@Commercial", SqlDbType.Int).Value = Commercial
            .Add("@Shanghai", SqlDbType.Int).Value = Shangha
            .Add("@USA", SqlDbType.Int).Value = USA
        End With

        Return mySqlCmd

    End Function
    '--20140215 add ，purpose:提交后更新数据库----------
    Public Function AccOrderbyDept_Past_in_Update(ByVal Europe As Integer, ByVal Special As Integer, ByVal AsiaPacific As Integer, ByVal Commercial As Integer, ByVal Shangha As Integer, ByVal USA As Integer) As SqlClient.SqlCommand
        ' Takes the same six Int values under the same names as AccOrderbyDept_Past_Update but
        ' calls the _in procedure. A department added to one list has to be added to both.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyDept_Past_in_Update"

        With mySqlCmd.Parameters
            .Add("@Europe", SqlDbType.Int).Value = Europe
            .Add("@Special", SqlDbType.Int).Value = Special
            .Add("@AsiaPacific", SqlDbType.Int).Value = AsiaPacific
            .Add("@Commercial", SqlDbType.Int).Value = Commercial
            .Add("@Shanghai", SqlDbType.Int).Value = Shangha
            .Add("@USA", SqlDbType.Int).Value = USA
        End With

        Return mySqlCmd

    End Function
    '--End----------
    Public Function AccOrderbyOffice_past_Update(ByVal Portland As Integer, ByVal Chicago As Integer, ByVal NewYork As Integer, ByVal London As Integer, ByVal Japan As Integer, ByVal Australia As Integer, ByVal Paris As Integer, ByVal Direct As Integer) As SqlClient.SqlCommand
        ' Writes eight office figures, one Int each. The order of the Add calls does not matter to
        ' the procedure, because SqlClient binds stored-procedure parameters by name.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyOffice_past_Update"

        With mySqlCmd.Parameters
            .Add("@Portland", SqlDbType.Int).Value = Portland
            .Add("@Chicago", SqlDbType.Int).Value = Chicago
            .Add("@NewYork", SqlDbType.Int).Value = NewYork
            .Add("@London", SqlDbType.Int).Value = London
            .Add("@Japan", SqlDbType.Int).Value = Japan
            .Add("@Australia", SqlDbType.Int).Value = Australia
            .Add("@Paris", SqlDbType.Int).Value = Paris
            .Add("@Direct", SqlDbType.Int).Value = Direct
        End With

        Return mySqlCmd
    End Function

    Public Function AccOrderbyOffice_past_in_Update(ByVal Portland As Integer, ByVal Chicago As Integer, ByVal NewYork As Integer, ByVal London As Integer, ByVal Japan As Integer, ByVal Australia As Integer, ByVal Paris As Integer, ByVal Direct As Integer) As SqlClient.SqlCommand
        ' Mirrors AccOrderbyOffice_past_Update for the _in procedure, with identical parameter
        ' names and types.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyOffice_past_in_Update"

        With mySqlCmd.Parameters
            .Add("@Portland", SqlDbType.Int).Value = Portland
            .Add("@Chicago", SqlDbType.Int).Value = Chicago
            .Add("@NewYork", SqlDbType.Int).Value = NewYork
            .Add("@London", SqlDbType.Int).Value = London
            .Add("@Japan", SqlDbType.Int).Value = Japan
            .Add("@Australia", SqlDbType.Int).Value = Australia
            .Add("@Paris", SqlDbType.Int).Value = Paris
            .Add("@Direct", SqlDbType.Int).Value = Direct
        End With

        Return mySqlCmd
    End Function

    Public Function AccOrderbyST_past_Update(ByVal Francis As Integer, ByVal Francis_Ream As Integer, ByVal Margaret As Integer, ByVal Margaret_Ream As Integer, ByVal Shirley As Integer, ByVal Shirley_Ream As Integer, ByVal Idy As Integer, ByVal Idy_Ream As Integer, ByVal Kit As Integer, ByVal Kit_Ream As Integer, ByVal Benny As Integer, ByVal Benny_Ream As Integer, ByVal Adam As Integer, ByVal Adam_Ream As Integer, ByVal Vicon As Integer, ByVal Vicon_Ream As Integer) As SqlClient.SqlCommand
        ' Writes eight pairs of Int values, sixteen parameters in all. Each pair is a base figure
        ' plus its _Ream counterpart, and every argument maps one-to-one to a SQL parameter of the
        ' same name.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyST_past_Update"

        With mySqlCmd.Parameters
            .Add("@Francis", SqlDbType.Int).Value = Francis
            .Add("@Francis_Ream", SqlDbType.Int).Value = Francis_Ream
            .Add("@Margaret", SqlDbType.Int).Value = Margaret
            .Add("@Margaret_Ream", SqlDbType.Int).Value = Margaret_Ream
            .Add("@Shirley", SqlDbType.Int).Value = Shirley
            .Add("@Shirley_Ream", SqlDbType.Int).Value = Shirley_Ream
            .Add("@Idy", SqlDbType.Int).Value = Idy
            .Add("@Idy_Ream", SqlDbType.Int).Value = Idy_Ream
            .Add("@Kit", SqlDbType.Int).Value = Kit
            .Add("@Kit_Ream", SqlDbType.Int).Value = Kit_Ream
            .Add("@Benny", SqlDbType.Int).Value = Benny
            .Add("@Benny_Ream", SqlDbType.Int).Value = Benny_Ream
            .Add("@Adam", SqlDbType.Int).Value = Adam
            .Add("@Adam_Ream", SqlDbType.Int).Value = Adam_Ream
            .Add("@Vicon", SqlDbType.Int).Value = Vicon
            .Add("@Vicon_Ream", SqlDbType.Int).Value = Vicon_Ream
        End With

        Return mySqlCmd
    End Function

    '--20140215 Add-------------
    Public Function AccOrderbyST_past_in_Update(ByVal Francis As Integer, ByVal Francis_Ream As Integer, ByVal Margaret As Integer, ByVal Margaret_Ream As Integer, ByVal Shirley As Integer, ByVal Shirley_Ream As Integer, ByVal Idy As Integer, ByVal Idy_Ream As Integer, ByVal Kit As Integer, ByVal Kit_Ream As Integer, ByVal Benny As Integer, ByVal Benny_Ream As Integer, ByVal Adam As Integer, ByVal Adam_Ream As Integer, ByVal Vicon As Integer, ByVal Vicon_Ream As Integer) As SqlClient.SqlCommand
        ' Sends the same sixteen parameters as AccOrderbyST_past_Update to the _in procedure.
        ' Changing one list means changing the other as well.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "AccOrderbyST_past_in_Update"

        With mySqlCmd.Parameters
            .Add("@Francis", SqlDbType.Int).Value = Francis
            .Add("@Francis_Ream", SqlDbType.Int).Value = Francis_Ream
            .Add("@Margaret", SqlDbType.Int).Value = Margaret
            .Add("@Margaret_Ream", SqlDbType.Int).Value = Margaret_Ream
            .Add("@Shirley", SqlDbType.Int).Value = Shirley
            .Add("@Shirley_Ream", SqlDbType.Int).Value = Shirley_Ream
            .Add("@Idy", SqlDbType.Int).Value = Idy
            .Add("@Idy_Ream", SqlDbType.Int).Value = Idy_Ream
            .Add("@Kit", SqlDbType.Int).Value = Kit
            .Add("@Kit_Ream", SqlDbType.Int).Value = Kit_Ream
            .Add("@Benny", SqlDbType.Int).Value = Benny
            .Add("@Benny_Ream", SqlDbType.Int).Value = Benny_Ream
            .Add("@Adam", SqlDbType.Int).Value = Adam
            .Add("@Adam_Ream", SqlDbType.Int).Value = Adam_Ream
            .Add("@Vicon", SqlDbType.Int).Value = Vicon
            .Add("@Vicon_Ream", SqlDbType.Int).Value = Vicon_Ream
        End With

        Return mySqlCmd
    End Function
    '--END----------------------
#End Region

#Region "MAWB SalesAmountandMargin CHANG SHEET"
    Public Function SalesAmt_pastGetAll() As SqlClient.SqlCommand
        ' Loads the sales-amount history without parameters. The HK and SH loaders below differ
        ' only in the procedure name.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "SalesAmt_pastGetAll"

        Return mySqlCmd
    End Function

    Public Function SalesAmt_HK_pastGetAll() As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "SalesAmt_HK_pastGetAll"

        Return mySqlCmd
    End Function

    Public Function SalesAmt_SH_pastGetAll() As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "SalesAmt_SH_pastGetAll"

        Return mySqlCmd
    End Function

    ''' <summary>
    ''' Parameterless loader, like the sales-amount loaders in this region.
    ''' </summary>
    Public Function Binding_pastGetAll() As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "Binding_pastGetAll"

        Return mySqlCmd
    End Function

    ''' <summary>
    ''' Parameterless loader; the command carries only the procedure name.
    ''' </summary>
    Public Function MU_PastGetAll() As SqlClient.SqlCommand
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "MU_PastGetAll"

        Return mySqlCmd
    End Function

    Public Function SalesAmt_past_Edit(ByVal Year As Integer, ByVal Month As Integer, ByVal amt As Integer) As SqlClient.SqlCommand
        ' Edits one Year/Month sales amount. The amount is an Integer, so fractional amounts
        ' cannot be sent through this builder.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "SalesAmt_past_Edit"

        With mySqlCmd.Parameters
            .Add("@Year", DbType.Int32).Value = Year
            .Add("@Month", DbType.Int32).Value = Month
            .Add("@Amt", DbType.Int32).Value = amt
        End With

        Return mySqlCmd
    End Function

    Public Function SalesAmt_HK_past_Edit(ByVal Year As Integer, ByVal Month As Integer, ByVal amt As Integer) As SqlClient.SqlCommand
        ' Takes the same Year, Month and Amt trio as SalesAmt_past_Edit, typed as SqlDbType.Int,
        ' and calls the HK procedure. For example, Month 5 and amt 1200 produce two of the three
        ' Int parameters, named @Month and @Amt.
        Dim mySqlCmd As New SqlCommand

        mySqlCmd.CommandType = CommandType.StoredProcedure
        mySqlCmd.CommandText = "SalesAmt_HK_past_Edit"

        With mySqlCmd.Parameters
            .Add("@Year", SqlDbType.Int).Value = Year
            .Add("@Month", SqlDbType.Int).Value = Month
            .Add("@Amt", SqlDbType.Int).Value = amt
        End With

        Return mySqlCmd
    End Function
#End Region
#End Region
End Module
End Namespace
