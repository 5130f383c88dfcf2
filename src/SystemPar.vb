' Caches the whole system-parameter table from the database, sorted by SYSP_Code, and returns a
' parameter's SYSP_Value for a given code. The constants are the codes callers pass to GetValue.
' Load must run before GetValue.
Namespace Library
Public Class SystemPar

#Region " Attributes "
    Private Shared moDV As DataView
    Private Shared mbLoaded As Boolean
#End Region


#Region " Paramerter "
    ''' <summary>
    ''' Each value is a SYSP_Code key for GetValue.
    ''' </summary>
    Public Const OverShipPct As String = "OSHIPPCT"
    Public Const FailIQCCode As String = "FAILIQC"
    Public Const ReturnStockCode As String = "RTNSTOCK"
    Public Const PrdForecast As String = "PRDFORECAST"
    Public Const SalesForecast As String = "SALESFORECAST"

    Public Const ReportServer As String = "ReportServer"
    Public Const BIServer As String = "BIServer"
    Public Const RealTimeDataServer As String = "RealTimeDataServer"

    Public Const ImageDir As String = "IMAGEDIR"
    Public Const BarCode As String = "BARCODE"
    Public Const DLLPath1 As String = "DLLPATH1"
    Public Const DLLPath2 As String = "DLLPATH2"
    Public Const DLLFile As String = "DLLFILE"
    Public Const DLLForm As String = "DLLFORM"

    Public Const DLLPath1_For As String = "dllGDPath_For"
    Public Const DLLPath2_For As String = "dllHKPath_For"
    Public Const DLLFile_For As String = "DLLFILE_For"
    Public Const DLLForm_For As String = "DLLFORM_For"

    Public Const ConnectString As String = "ConnectString"

    Public Const PrdQuotation As String = "Quotation"

#End Region

#Region " Property "
    Public Shared ReadOnly Property Loaded() As Boolean
        Get
            Return mbLoaded
        End Get
    End Property

#End Region

#Region " Method "
    Public Shared Sub Load()

        moDV = App.GetDataSet(SP.SystemParGetAll()).Tables(0).DefaultView
        ' DataView.Find searches the sort column, so the sort must stay on SYSP_Code for GetValue
        ' to find rows.
        moDV.Sort = "SYSP_Code"

        mbLoaded = True
    End Sub

    Public Shared Function GetValue(ByVal asParaCode As String) As String

        Dim loValues(0) As String
        ' A Nothing code is searched as an empty string.
        loValues(0) = (IIf(asParaCode Is Nothing, "", asParaCode))


        Dim liIndex As Integer
        If mbLoaded Then

            liIndex = moDV.Find(loValues)
            ' A missing code returns the code itself; if Load has not run, the function falls
            ' through and returns Nothing.
            If liIndex > -1 Then Return CStr(moDV.Item(liIndex).Item("SYSP_Value"))
            Return asParaCode

        End If


    End Function

#End Region

End Class

End Namespace
