' Builds ready-to-run SqlCommand objects for named SQL Server stored procedures, one function per
' procedure, so callers never type procedure or parameter names themselves. The search builders
' fill company code and language from the shared Login state. Those taking an item number add it
' between those two values. The close, amend, print-count and delete builders stamp the current
' Login.UserID as @ActionBy. No function sets a Connection or Transaction, so the caller must
' attach one to the returned command, execute it, read any output value and dispose it.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Starts the paper search family, whose functions each take no argument and send only the
    ''' login's company code and language. The matching ItemSearch4 and CustItemSearch4 functions
    ''' below differ from their paper counterparts only in the procedure name.
    ''' </summary>
    Public Function PaperSearch4Movement() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            ' With StoredProcedure, SqlClient runs CommandText as a procedure name and binds
            ' parameters by name. The order of the Add calls below therefore does not have to
            ' match the procedure's declared order.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4Movement"
            With .Parameters
                ' Login.CompanyCode is read when this function runs, so a command built before a
                ' login change keeps the old company. SqlClient cuts a longer string to the
                ' declared 10 characters rather than rejecting it.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' TinyInt holds 0 to 255, so Login.LangSeqNum must fall in that range or execution
                ' fails when the value is converted.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        ' The command has no Connection yet. Executing it before the caller assigns one raises an
        ' InvalidOperationException.
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two parameters as the movement search; only the procedure name selects the split
    ''' variant.
    ''' </summary>
    Public Function PaperSearch4Split() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4Split"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' The paper and customer-item families have a Reserve variant. The plain item family in this
    ''' file has none, so a reserve screen for plain items has no builder here.
    ''' </summary>
    Public Function PaperSearch4Reserve() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4Reserve"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Change-type variant of the paper search, with the same company and language parameters.
    ''' </summary>
    Public Function PaperSearch4ChangeType() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4ChangeType"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The plain item search family begins here. It has unplanned-issue and adjustment variants
    ''' that the paper Search4 family lacks.
    ''' </summary>
    Public Function ItemSearch4UnplanIssue() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearch4UnplanIssue"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Adjustment variant of the item search; parameters are identical to the other item searches.
    ''' </summary>
    Public Function ItemSearch4Adjustment() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearch4Adjustment"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Movement variant of the item search.
    ''' </summary>
    Public Function ItemSearch4Movement() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearch4Movement"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Change-type variant of the item search.
    ''' </summary>
    Public Function ItemSearch4ChangeType() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearch4ChangeType"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Split variant, the last of the item Search4 builders.
    ''' </summary>
    Public Function ItemSearch4Split() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearch4Split"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' The customer-item search family begins here. It is the only Search4 family in this file with
    ''' all six variants, from unplanned issue through reserve.
    ''' </summary>
    Public Function CustItemSearch4UnplanIssue() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4UnplanIssue"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Adjustment variant of the customer-item search.
    ''' </summary>
    Public Function CustItemSearch4Adjustment() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4Adjustment"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Movement variant of the customer-item search.
    ''' </summary>
    Public Function CustItemSearch4Movement() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4Movement"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Change-type variant of the customer-item search.
    ''' </summary>
    Public Function CustItemSearch4ChangeType() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4ChangeType"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Split variant of the customer-item search.
    ''' </summary>
    Public Function CustItemSearch4Split() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4Split"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Reserve variant of the customer-item search, matching PaperSearch4Reserve for the paper
    ''' family.
    ''' </summary>
    Public Function CustItemSearch4Reserve() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4Reserve"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    Public Function PaperSearchOne(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' Declared as VarChar of 20, so a 25-character item number reaches the procedure
                ' as its first 20 characters. An item number passed as Nothing leaves the
                ' parameter value null, which SqlClient treats differently from DBNull.Value.
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Plain-item counterpart of PaperSearchOne, with the same three parameters and the same
    ''' 20-character item limit.
    ''' </summary>
    Public Function ItemSearchOne(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearchOne"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Customer-item counterpart of PaperSearchOne.
    ''' </summary>
    Public Function CustItemSearchOne(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Starts the single-paper lookups tied to one operation. Each adds the operation to the
    ''' procedure name and keeps the three parameters of PaperSearchOne. Unlike PaperSearch4, this
    ''' family includes unplanned-issue and adjustment variants.
    ''' </summary>
    Public Function PaperSearchOne4UnplanIssue(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4UnplanIssue"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-paper lookup for the adjustment operation.
    ''' </summary>
    Public Function PaperSearchOne4Adjustment(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4Adjustment"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-paper lookup for the movement operation.
    ''' </summary>
    Public Function PaperSearchOne4Movement(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4Movement"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-paper lookup for the change-type operation.
    ''' </summary>
    Public Function PaperSearchOne4ChangeType(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4ChangeType"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-paper lookup for the split operation.
    ''' </summary>
    Public Function PaperSearchOne4Split(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4Split"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Reserve variant of the single-paper lookup, the last of the paper SearchOne4 family.
    ''' </summary>
    Public Function PaperSearchOne4Reserve(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4Reserve"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Plain-item counterpart of the SearchOne4 family. Like ItemSearch4, it has no Reserve
    ''' variant.
    ''' </summary>
    Public Function ItemSearchOne4UnplanIssue(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearchOne4UnplanIssue"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-item lookup for the adjustment operation.
    ''' </summary>
    Public Function ItemSearchOne4Adjustment(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearchOne4Adjustment"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-item lookup for the movement operation.
    ''' </summary>
    Public Function ItemSearchOne4Movement(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearchOne4Movement"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-item lookup for the change-type operation.
    ''' </summary>
    Public Function ItemSearchOne4ChangeType(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearchOne4ChangeType"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-item lookup for the split operation.
    ''' </summary>
    Public Function ItemSearchOne4Split(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearchOne4Split"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Customer-item counterpart of the SearchOne4 family, again with all six operation variants.
    ''' </summary>
    Public Function CustItemSearchOne4UnplanIssue(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4UnplanIssue"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single customer-item lookup for the adjustment operation.
    ''' </summary>
    Public Function CustItemSearchOne4Adjustment(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4Adjustment"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single customer-item lookup for the movement operation.
    ''' </summary>
    Public Function CustItemSearchOne4Movement(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4Movement"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single customer-item lookup for the change-type operation.
    ''' </summary>
    Public Function CustItemSearchOne4ChangeType(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4ChangeType"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single customer-item lookup for the split operation.
    ''' </summary>
    Public Function CustItemSearchOne4Split(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4Split"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Reserve variant of the single customer-item lookup.
    ''' </summary>
    Public Function CustItemSearchOne4Reserve(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4Reserve"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Closes one job order identified by its print number. This builder and the later action
    ''' builders take no company or language from Login, only the user ID.
    ''' </summary>
    Public Function JOMasterClose(ByVal asPrintNum As String, ByVal abIsCheckActionBy As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterClose"
            With .Parameters
                ' Print numbers are declared as 15 characters, so a longer value is truncated
                ' before it reaches the procedure.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' IIf returns a boxed Integer, 1 for True and 0 for False, which SqlClient
                ' converts to the Bit parameter.
                .Add("@IsCheckActionBy", SqlDbType.Bit).Value = IIf(abIsCheckActionBy, 1, 0)
                ' The acting user is read from Login at build time. A command built before a user
                ' switch records the earlier user.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Batch form of JOMasterClose. It takes many print numbers packed into one string plus a row
    ''' version, and its flag and user parameters are built the same way as the single close.
    ''' </summary>
    Public Function JOMasterClose4Batch(ByVal asPrintNumList As String, ByVal abIsCheckActionBy As Boolean, ByVal aoRowVersion As Object) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterClose4Batch"
            With .Parameters
                ' 8000 is the largest non-MAX VarChar size. A packed list longer than that is cut,
                ' which could drop or split the trailing print numbers.
                .Add("@PrintNumList", SqlDbType.VarChar, 8000).Value = asPrintNumList
                .Add("@IsCheckActionBy", SqlDbType.Bit).Value = IIf(abIsCheckActionBy, 1, 0)
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version goes out as SQL timestamp, an 8-byte binary value. The caller
                ' must supply it as something SqlClient can convert to binary, usually the byte
                ' array read from a rowversion column earlier.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Amends the purchase order named by asPONum, which is capped at 15 characters, and records
    ''' the acting user from Login.
    ''' </summary>
    Public Function POAmend(ByVal asPONum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "POAmend"
            With .Parameters
                .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
    Public Function UserNameGetAll(ByVal aiLangID As Int32) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserNameGetAll"
            With .Parameters
                ' The size of 1 has no effect on a fixed-length TinyInt. The Int32 argument must
                ' lie between 0 and 255; a value such as 300 cannot be converted and the call
                ' fails when executed.
                .Add("@LangID", SqlDbType.TinyInt, 1).Value = aiLangID
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Sends a purchase order number and the acting user. The caller executes it once per print,
    ''' typically with ExecuteNonQuery, since the builder declares no output.
    ''' </summary>
    Public Function POMasterSetPrintCount(ByVal asPONum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "POMasterSetPrintCount"
            With .Parameters
                .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no parameters at all, so its result cannot vary with company, language or user.
    ''' </summary>
    Public Function TreeMenuList4FunctionItem() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TreeMenuList4FunctionItem"
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Checks a job order before closing. Its answer comes back through the output parameter rather
    ''' than as a result set.
    ''' </summary>
    Public Function JOMasterCloseCheckPM(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterCloseCheckPM"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' Output parameters have no value until execution completes. With ExecuteReader
                ' the value appears only after the reader is closed, so read
                ' loCmd.Parameters("@HasReference").Value after that point.
                .Add("@HasReference", SqlDbType.Bit).Direction = ParameterDirection.Output
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Parameterless list of fail reasons, executed like TreeMenuList4FunctionItem.
    ''' </summary>
    Public Function FailReasonList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailReasonList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one fail reason by code and records the acting user from Login.
    ''' </summary>
    Public Function FailReasonDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FailReasonDel"
            With .Parameters
                ' Codes are limited to 10 characters. A longer code is truncated, so it could
                ' match a different shorter code.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
End Module
End Namespace
