' Builds stored-procedure SqlCommand objects for in/out history lists of three material kinds and
' for an issue printout. No connection is set and nothing is executed, so the caller must attach a
' connection and run each returned command. Each builder fills its parameters from its arguments
' plus values read from the shared Login state at call time, so Login must be populated before any
' of these run.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region "In Out History"
    ''' <summary>
    ''' Lists history for paper items. The material type is fixed rather than taken from the caller,
    ''' and the paper type, brand, weight and dimensions narrow the list.
    ''' </summary>
    Function InOutHistoryList4Pap(ByVal asItemNum As String, _
                                  ByVal asPapTypeCode As String, _
                                  ByVal asPapBrandDesc As String, _
                                  ByVal adWeight As Decimal, _
                                  ByVal adDimHeight As Decimal, _
                                  ByVal adDimWidth As Decimal) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InOutHistoryList4Pap"

            With .Parameters
                ' Fixed to "PAP", so this builder only ever asks for paper history, unlike the Mat
                ' variant where the caller picks the type.
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = "PAP"
                .Add("@LangSeqNum", SqlDbType.TinyInt, 1).Value = Login.LangSeqNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                ' Only this argument turns Nothing into DBNull; the brand and the other strings
                ' are passed exactly as given.
                .Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = IIf(asPapTypeCode Is Nothing, DBNull.Value, asPapTypeCode)
                .Add("@PapBrandDesc", SqlDbType.NVarChar, 50).Value = asPapBrandDesc
                .Add("@Weight", SqlDbType.Decimal, 9).Value = adWeight
                .Add("@DimHeight", SqlDbType.Decimal, 9).Value = adDimHeight
                .Add("@DimWidth", SqlDbType.Decimal, 9).Value = adDimWidth
            End With
        End With
        Return (loCmd)
    End Function

    Function InOutHistoryList4Mat(ByVal asItemNum As String, _
                                  ByVal asMatTypeCode As String, _
                                  ByVal asModelNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InOutHistoryList4Mat"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt, 1).Value = Login.LangSeqNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                ' Taken from the caller here, so one builder serves any material type the
                ' procedure accepts.
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@ModelNum", SqlDbType.NVarChar, 50).Value = asModelNum
            End With
        End With
        Return (loCmd)
    End Function

    Function InOutHistoryList4CItem(ByVal asItemNum As String, _
                                    ByVal asCItemTypeCode As String, _
                                    ByVal asFormat As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InOutHistoryList4CItem"

            With .Parameters
                ' Fixed to "CUST". Together with the company code from Login, it scopes the list
                ' to customer items of the current company.
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = "CUST"
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt, 1).Value = Login.LangSeqNum
                ' The caller's item number is bound to the customer-item parameter, not to an
                ' @ItemNum parameter as in the other two builders.
                .Add("@CItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@CItemTypeCode", SqlDbType.VarChar, 10).Value = asCItemTypeCode
                .Add("@CITemFormat", SqlDbType.NVarChar, 100).Value = asFormat
            End With
        End With
        Return (loCmd)
    End Function
#End Region

#Region "Print"

    ''' <summary>
    ''' Builds the print query for one issue number in a given order status; both values go through
    ''' unchanged.
    ''' </summary>
    Function PRN_MAIssue1(ByVal asMINum As String, _
                          ByVal asOrderStatus As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_MAIssue1"

            With .Parameters
                .Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
                .Add("@OrderStatus", SqlDbType.VarChar, 10).Value = asOrderStatus
            End With
        End With

        Return (loCmd)
    End Function

#End Region


End Module
End Namespace
