' Looks up per-control caption text and row-version bytes in a shared, sorted view that is loaded
' once from the CtrlLbl XML data. It also splits pipe-separated caption lists into arrays. Load
' must run before any lookup; until it has, mbLoaded is False and both GetCaption and GetTimeStamp
' return Nothing. Each lookup turns Nothing arguments into empty strings and searches by form,
' instance and control name, which is the order of the view's sort keys.
Namespace Library
Public Class CtrlLbl
    '<Summary>
    '   CtrlLbl Table to store control text
    '</Summary>
    Private Shared moDV As DataView
    ''' <summary>
    ''' Set only after Load has built and sorted the view, so if loading throws it stays False and
    ''' lookups keep returning Nothing.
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
    Public Shared Sub Load()
        moDV = XMLLoader.Load("CtrlLbl").Tables(0).DefaultView
        ' DataView.Find depends on this sort, and the key array passed to Find must list its
        ' values in this same column order.
        moDV.Sort = "CTLB_FormName, CTLB_InstanceName, CTLB_CtrlName"
        mbLoaded = True
    End Sub
    '<Summary>
    '   GetCaption Method
    '</Summary>
    Public Shared Function GetCaption(ByVal asFormName As String, ByVal asInstanceName As String, ByVal asCtrlName As String, Optional ByVal aiEmptyCaptionBehaviour As EnumEmptyCaptionBehaviour = EnumEmptyCaptionBehaviour.ControlName) As String
        Dim lsFind(2) As String
        Dim liIndex As Integer
        Dim lsRet As String
        Dim liLangSeq As EnumLangSeq
        ' A language sequence of zero falls back to ENG, and the chosen value becomes the suffix
        ' of the CTLB_Text_ column read below.
        liLangSeq = CType(IIf(Login.LangSeqNum = 0, EnumLangSeq.ENG, Login.LangSeqNum), EnumLangSeq)
        lsFind(0) = IIf(asFormName Is Nothing, "", asFormName)
        lsFind(1) = IIf(asInstanceName Is Nothing, "", asInstanceName)
        lsFind(2) = IIf(asCtrlName Is Nothing, "", asCtrlName)

        If mbLoaded Then
            liIndex = moDV.Find(lsFind)
            If liIndex > -1 Then
                Return CType(moDV(liIndex).Item("CTLB_Text_" & liLangSeq), String)
            Else
                ' With no matching row, ControlName returns the control name as passed (Nothing
                ' stays Nothing), EmptyString returns an empty string, and any other value falls
                ' through to return Nothing.
                Select Case aiEmptyCaptionBehaviour
                    Case EnumEmptyCaptionBehaviour.ControlName
                        Return asCtrlName
                    Case EnumEmptyCaptionBehaviour.EmptyString
                        Return ""
                End Select
            End If
        End If
        Return lsRet
    End Function

    '<Summary>
    '   GetTimeStamp Method
    '</Summary>
    Public Shared Function GetTimeStamp(ByVal asFormName As String, ByVal asInstanceName As String, ByVal asCtrlName As String) As Byte()
        Dim lsFind(2) As String
        Dim liIndex As Integer
        Dim lyRet() As Byte

        lsFind(0) = IIf(asFormName Is Nothing, "", asFormName)
        lsFind(1) = IIf(asInstanceName Is Nothing, "", asInstanceName)
        lsFind(2) = IIf(asCtrlName Is Nothing, "", asCtrlName)

        If mbLoaded Then
            liIndex = moDV.Find(lsFind)
            If liIndex > -1 Then
                Return CType(moDV(liIndex).Item("CTLB_RowVersion"), Byte())
            End If
        End If
        Return lyRet
    End Function

    '<Summary>
    '   ConvertCaptionList2Array1 Method
    '</Summary>
    Public Shared Function ConvertCaptionList2Array1(ByVal asCaptionList As String) As String()
        Dim lasList As String()
        Dim liInner As Integer
        ' Starts as a zero-length array, which is what the "<EMPTY>" marker returns.
        ReDim lasList(-1)
        If Not (asCaptionList = "<EMPTY>") Then
            Dim lasTemp() As String = Split(asCaptionList, "|")
            For liInner = 0 To lasTemp.GetUpperBound(0) Step 1
                ' Growing the array before each store makes room for exactly the part being
                ' copied.
                ReDim Preserve lasList(lasList.GetUpperBound(0) + 1)
                lasList(liInner) = lasTemp(liInner)
            Next
        End If

        Return lasList
    End Function

End Class
End Namespace
