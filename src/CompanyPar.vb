Imports System.Data.SqlClient

Namespace Library
Public Class CompanyPar
#Region "Const"
    ''' <summary>
    ''' These codes are the COPA_Code keys passed to GetValue, GetEffectiveDate and Update.
    ''' </summary>
    Public Const DefaultSQLCommandTimeout As String = "DSQLTIMEOUT"
    Public Const ExtendedSQLCommandTimeout As String = "ESQLTIMEOUT"
    Public Const MaxMDIChild As String = "MAXMDICHILD"
    Public Const ShowXMonth As String = "SHOWXMONTH"
    Public Const MAIssueType As String = "MAISSUETYPE"
    Public Const EnableAlertMsg As String = "ENABLEALERTMSG"
    Public Const UgtPMDayRange As String = "UGTPMDAYRANGE"
    Public Const ShowNextXDay As String = "SHOWNEXTXDAY"
    Public Const MAIssuePrecheckType As String = "MAISSUEPRECHECKTYPE"
    Public Const JOHistoryCheck As String = "JOHISTORYCHECK"
    Public Const AutoGenPrintNum As String = "AUTOGENPRINTNUM"
    Public Const JOSummDeliDayRange As String = "JOSummDeliDayRange"
    Public Const JOSummOrderDayRange As String = "JOSummOrderDayRange"
    Public Const JOSummPrdFinishDayRange As String = "JOSummPrdFinishDayRange"
    Public Const Route4MachProdDayRange As String = "Route4MachProdDayRange"
    Public Const Route4MachSchdProdDayRange As String = "Route4MachSchdProdDayRange"
    Public Const CertCompDayRange As String = "CertCompDayRange"
    Public Const CertProdDayRange As String = "CertProdDayRange"
    Public Const StrPrinterPath As String = "PRINTERPATH"
    Public Const StrPrinterName As String = "PRINTERNAME"
    Public Const StrPrinterStatus As String = "PRINTERSTATUS"
    Public Const OSOMasterDayRange As String = "OSOMasterDayRange"
    Public Const OSOGRNMaasterDayRange As String = "OSOGRNMasterDayRange"
    Public Const OSODeliveryMasterDayRange As String = "OSODeliveryMasterDayRange"
    Public Const OSOMADeliveryMasterDayRange As String = "OSOMADeliveryMasterDayRange"
    Public Const WriteErrorLog As String = "WRITEERRORLOG"
#End Region
    '<Summary>
    '   ComPany Para Table 
    '</Summary>
    Private Shared moDV As DataView
    ''' <summary>
    ''' Set only by Load; GetValue and GetEffectiveDate test it before touching moDV, which stays
    ''' Nothing until Load runs.
    ''' </summary>
    Private Shared mbLoaded As Boolean


    '<Summary>
    '   Load Method
    '</Summary>
    Public Shared ReadOnly Property Loaded() As Boolean
        Get
            Return mbLoaded
        End Get
    End Property
    ''' <summary>
    ''' Each call replaces the shared view with a fresh copy of every row, so calling Load again is
    ''' how values written by Update become visible to GetValue and GetEffectiveDate.
    ''' </summary>
    Public Shared Sub Load()
        ' Loaded from the database rather than XML. Sorted by COPA_Code because Find searches the
        ' sort column.
        moDV = App.GetDataSet(SP.CompanyParGetAll).Tables(0).DefaultView
        moDV.Sort = "COPA_Code"
        mbLoaded = True
    End Sub

    '<Summary>
    '   Get value from this lookup table
    '</Summary>

    Public Shared Function GetValue(ByVal asParaCode As String) As String
        ' Find takes an array with one entry per sort column; COPA_Code is the only sort column,
        ' so one element suffices.
        Dim lsFind(0) As String
        Dim liIndex As Integer

        ' A Nothing code becomes an empty string so Find always gets a String key rather than
        ' Nothing.
        lsFind(0) = IIf(asParaCode Is Nothing, "", asParaCode)

        ' When Load has not run, control reaches End Function without a Return, so the caller
        ' receives Nothing.
        If mbLoaded Then
            ' Find returns the position of the matching row in the sorted view, or -1 when no row
            ' has that COPA_Code.
            liIndex = moDV.Find(lsFind)

            If liIndex > -1 Then
                Dim lsTemp As String = CType(moDV(liIndex).Item("COPA_Value"), String)

                Return (lsTemp)
            Else
                ' A missing code is echoed back, so GetValue(MaxMDIChild) yields "MAXMDICHILD"
                ' rather than Nothing when the table lacks that row; a Nothing argument comes back
                ' as Nothing.
                Return asParaCode
            End If
        End If
    End Function
    '<Summary>
    '   Get Effective Date from this lookup table
    '</Summary>

    Public Shared Function GetEffectiveDate(ByVal asParaCode As String) As String
        Dim lsFind(0) As String
        Dim liIndex As Integer

        lsFind(0) = IIf(asParaCode Is Nothing, "", asParaCode)

        If mbLoaded Then
            liIndex = moDV.Find(lsFind)

            If liIndex > -1 Then
                Dim lsTemp As String = CType(moDV(liIndex).Item("COPA_EffectiveDate"), String)

                Return (lsTemp)
            Else
                ' Unlike GetValue, a missing code gives Nothing here, matching the not-loaded
                ' case.
                Return Nothing
            End If
        End If
    End Function
    '<Summary>
    '   Update Value in company Par
    '</Summary>
    Public Shared Sub Update(ByVal asCode As String, ByVal asEffectiveDate As String, ByVal asValue As String)
        ' Writes to the database only; the cached view is not touched, so reads return the old
        ' value until Load is called again.
        App.RunSQL(SP.CompanyParUpdate(asCode, asEffectiveDate, asValue), Nothing, True)
    End Sub

End Class
End Namespace
