' Keeps local XML copies of lookup tables in the application's startup folder and reads them back
' into DataSets. Load maps a type name to its file, calls Write to build the file from the
' database when it is missing, and then reads it with its schema. Write runs the matching query
' through App.GetDataSet and overwrites the file with data and schema. Once a file exists, Load
' reads it without touching the database, except for CtrlGridSeq, which is rewritten on every
' Load.
Imports System.Xml
Imports System.IO

Namespace Library
Public Class XMLLoader

#Region " LOAD XML File "
    Public Shared Function Load(ByVal asXMLLoaderType As String) As DataSet

        Dim loReturnDataSet As DataSet
        loReturnDataSet = New DataSet

        ' Only the five type names below are handled; any other name returns Nothing.
        Select Case asXMLLoaderType

            ' Control Label Dataset
            Case "CtrlLbl"
                ' If the xml does not exist, then generate the xml first
                If Not ffnFileExists(Application.StartupPath & "\CtrlLbl.xml") Then
                    Write(asXMLLoaderType)
                End If
                ' ReadSchema restores the column definitions that Write saved, so columns read
                ' back with their original types.
                loReturnDataSet.ReadXml(Application.StartupPath & "\CtrlLbl.xml", XmlReadMode.ReadSchema)

            Case "MsgText"
                If Not ffnFileExists(Application.StartupPath & "\MsgText.xml") Then
                    Write(asXMLLoaderType)
                End If
                loReturnDataSet.ReadXml(Application.StartupPath & "\MsgText.xml", XmlReadMode.ReadSchema)

            Case "Company"
                If Not ffnFileExists(Application.StartupPath & "\Company.xml") Then
                    Write(asXMLLoaderType)
                End If
                loReturnDataSet.ReadXml(Application.StartupPath & "\Company.xml", XmlReadMode.ReadSchema)

            Case "Language"
                If Not ffnFileExists(Application.StartupPath & "\Language.xml") Then
                    Write(asXMLLoaderType)
                End If
                loReturnDataSet.ReadXml(Application.StartupPath & "\Language.xml", XmlReadMode.ReadSchema)

            Case "CtrlGridSeq"
                ' There is no existence check here, so this table is fetched and rewritten on
                ' every call.
                Write(asXMLLoaderType)
                loReturnDataSet.ReadXml(Application.StartupPath & "\CtrlGridSeq.xml", XmlReadMode.ReadSchema)

            Case Else
                ' An unknown type gives Nothing rather than an empty DataSet.
                loReturnDataSet = Nothing
        End Select

        Return loReturnDataSet

    End Function
#End Region

#Region " Write XML File "
    Public Shared Sub Write(ByVal asXMLLoaderType As String)

        Dim loDataSet As DataSet
        loDataSet = New DataSet
        Dim loWriter As StreamWriter

        ' An unknown type writes nothing; loDataSet is replaced by a query result only inside a
        ' matching case.
        Select Case asXMLLoaderType

            Case "CtrlLbl"
                loDataSet = App.GetDataSet(SP.CtrlLblList)
                ' With no append flag, the StreamWriter replaces any existing file; the Finally
                ' closes it even if writing fails.
                loWriter = New StreamWriter(Application.StartupPath & "\CtrlLbl.xml")
                Try
                    loDataSet.WriteXml(loWriter, XmlWriteMode.WriteSchema)
                Finally
                    loWriter.Close()
                End Try

            Case "MsgText"
                loDataSet = App.GetDataSet(SP.MsgTextGetAll)
                loWriter = New StreamWriter(Application.StartupPath & "\MsgText.xml")
                Try
                    loDataSet.WriteXml(loWriter, XmlWriteMode.WriteSchema)
                Finally
                    loWriter.Close()
                End Try

            Case "Company"
                loDataSet = App.GetDataSet(SP.CompanyList)
                loWriter = New StreamWriter(Application.StartupPath & "\Company.xml")
                Try
                    loDataSet.WriteXml(loWriter, XmlWriteMode.WriteSchema)
                Finally
                    loWriter.Close()
                End Try

            Case "Language"
                loDataSet = App.GetDataSet(SP.LanguageListCombo())
                loWriter = New StreamWriter(Application.StartupPath & "\Language.xml")
                Try
                    loDataSet.WriteXml(loWriter, XmlWriteMode.WriteSchema)
                Finally
                    loWriter.Close()
                End Try

            Case "CtrlGridSeq"
                loDataSet = App.GetDataSet(SP.CtrlGridLblSeq())
                loWriter = New StreamWriter(Application.StartupPath & "\CtrlGridSeq.xml")
                Try
                    loDataSet.WriteXml(loWriter, XmlWriteMode.WriteSchema)
                Finally
                    loWriter.Close()
                End Try
        End Select

        loDataSet = Nothing
        loWriter = Nothing

    End Sub
#End Region

#Region " FUNCTION ffnFileExists "
    Private Shared Function ffnFileExists(ByVal strFilePath As String) As Boolean

        ' Dir returns an empty string when no file matches; adding Hidden, ReadOnly and System to
        ' Normal makes files with those attributes count as present.
        If Dir(strFilePath, FileAttribute.Normal Or FileAttribute.ReadOnly Or FileAttribute.Hidden _
            Or FileAttribute.System) = "" Then
            Return False
        Else
            Return True
        End If

    End Function
#End Region

End Class
End Namespace
