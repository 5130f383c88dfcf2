' Builds SqlCommand objects that call stored procedures to list, fetch, save and delete
' code-and-description lookup records, with one group of four builders per record kind. Each
' builder creates a new command, sets it to call the procedure named in CommandText, adds typed
' parameters and returns it without a connection. The caller must attach a connection, execute the
' command and dispose of it. Save builders copy Code, Desc_1 to Desc_3, IsSuspend and RowVersion
' from a bound DataRowView. Save and Del builders also add Login.UserID as @ActionBy when the
' command is built, and the module keeps no state of its own between calls.
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Turns one edited row into a save call. The row must have every column read below, or the
    ''' Item lookup fails before a command is returned. asSaveMode is passed on as given and is not
    ''' checked here.
    ''' </summary>
    Public Function PPLaminateSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PPLaminateSave"
            With .Parameters
                ' Because the parameter is declared with size 10, a longer string is cut to its
                ' first 10 characters when sent. For example, a 12-character code "ABCDEFGHIJKL"
                ' would reach the procedure as "ABCDEFGHIJ".
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                ' The description fields use NVarChar, so text outside the code page keeps its
                ' characters, up to 50 per field. Each field is sent as stored in the row, so an
                ' empty description stays empty rather than becoming null.
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                ' A DBNull in the row is sent as SQL NULL. A true or false value is sent as bit 1
                ' or 0.
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                ' Sends the RowVersion value the row holds, not a fresh read from the database.
                ' The row must therefore come from a query that returned a RowVersion column.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                ' The user is read when the command is built, not when it runs. A command built
                ' and kept while the login changes still carries the earlier user.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The mode string is limited to 10 characters, so a longer value is cut in the
                ' same way as the code.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        ' No Connection or Transaction is set. The caller assigns them before ExecuteReader or
        ' ExecuteNonQuery.
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends only the key. Because it is cut to 10 characters like the save key, two inputs that
    ''' share their first 10 characters ask for the same record.
    ''' </summary>
    Public Function PPLaminateGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PPLaminateGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' List builders send no parameters at all, so any filtering or ordering of the result is left
    ''' to the procedure.
    ''' </summary>
    Public Function PPPaperSourceList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PPPaperSourceList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' A delete sends the key and the user but no RowVersion, so it is not tied to the version the
    ''' user last loaded.
    ''' </summary>
    Public Function PPPaperSourceDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PPPaperSourceDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' With CommandType.StoredProcedure, SqlClient binds parameters by name. The order of these
    ''' Adds does not matter, but each name must match a parameter of the procedure.
    ''' </summary>
    Public Function PPPaperSourceSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PPPaperSourceSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one paper source by code, with the same 10-character key rule as the save and delete
    ''' builders above.
    ''' </summary>
    Public Function PPPaperSourceGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PPPaperSourceGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Each price-term builder follows the same list, delete, save and fetch pattern as the groups
    ''' above, changing only the procedure name.
    ''' </summary>
    Public Function PriceTermList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PriceTermList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' An empty string is still sent as a value, not as NULL, because only DBNull or Nothing would
    ''' become SQL NULL.
    ''' </summary>
    Public Function PriceTermDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PriceTermDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function PriceTermSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PriceTermSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function PriceTermGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PriceTermGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Returns a command that lists proof types. Each call makes a new command, so commands built
    ''' here do not share parameters or state.
    ''' </summary>
    Public Function ProofTypeList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProofTypeList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Login.UserID is sent with a VarChar size of 10, so a user ID longer than 10 characters is
    ''' cut when sent.
    ''' </summary>
    Public Function ProofTypeDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProofTypeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function ProofTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProofTypeSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                ' The Timestamp type matches SQL Server rowversion, which is 8 bytes. The row
                ' value is expected to be a byte array of that length, or DBNull.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up one proof type by code. Nothing is checked here, so a Nothing code is only caught
    ''' when the command runs.
    ''' </summary>
    Public Function ProofTypeGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProofTypeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Returns a command that lists special bindings.
    ''' </summary>
    Public Function SpecialBindList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SpecialBindList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Only the key and the acting user are sent for a special-binding delete.
    ''' </summary>
    Public Function SpecialBindDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SpecialBindDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function SpecialBindSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SpecialBindSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one special-binding record by its 10-character key.
    ''' </summary>
    Public Function SpecialBindGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SpecialBindGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists supplier groups. Unlike the save builder below, it sends no company code.
    ''' </summary>
    Public Function SuppGroupList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppGroupList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes a supplier group by key alone, without the company code that the save builder sends.
    ''' </summary>
    Public Function SuppGroupDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppGroupDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' This is the one save builder that adds a company parameter. The rest of its columns and
    ''' parameters match the other save builders.
    ''' </summary>
    Public Function SuppGroupSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppGroupSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                ' The company comes from Login.CompanyCode at build time, not from the row. A row
                ' loaded under one company is therefore saved with the company current when the
                ' command is built.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches a supplier group by code with no company parameter, so the lookup key is narrower
    ''' than the save call's.
    ''' </summary>
    Public Function SuppGroupGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppGroupGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Returns a command that lists supplier types.
    ''' </summary>
    Public Function SuppTypeList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppTypeList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The user is captured when the command is built. Building a delete command early and running
    ''' it later keeps that user.
    ''' </summary>
    Public Function SuppTypeDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppTypeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The supplier-type save uses the same column mapping as the shared pattern and adds no
    ''' company code.
    ''' </summary>
    Public Function SuppTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppTypeSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one supplier type by code.
    ''' </summary>
    Public Function SuppTypeGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppTypeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The procedure name is kept with the same mixed-case spelling as the function. Renaming the
    ''' function does not change the procedure it calls.
    ''' </summary>
    Public Function TransportTYpeL1List() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TransportTYpeL1List"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one transport type by code and records the acting user.
    ''' </summary>
    Public Function TransportTYpeL1Del(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TransportTYpeL1Del"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Maps a transport-type row onto its save procedure. IsSuspend must hold a value that converts
    ''' to a bit, such as True, False or DBNull.
    ''' </summary>
    Public Function TransportTYpeL1Save(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TransportTYpeL1Save"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one transport type by code.
    ''' </summary>
    Public Function TransportTYpeL1GetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TransportTYpeL1GetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Returns a command that lists units.
    ''' </summary>
    Public Function UnitList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnitList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes a unit by code. The same 10-character truncation applies to the key here as in the
    ''' unit save and fetch builders.
    ''' </summary>
    Public Function UnitDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnitDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Saves a unit from a bound row. Every column read here must exist on the row's view, even
    ''' when the value is unchanged.
    ''' </summary>
    Public Function UnitSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnitSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one unit by code.
    ''' </summary>
    Public Function UnitGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnitGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Returns a command that lists unit-of-measure types.
    ''' </summary>
    Public Function UOMTypeList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UOMTypeList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes a unit-of-measure type by code, stamped with the current user.
    ''' </summary>
    Public Function UOMTypeDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UOMTypeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Saves a unit-of-measure type from a bound row, using the same columns, parameters and
    ''' save-mode handling as the other save builders.
    ''' </summary>
    Public Function UOMTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UOMTypeSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one unit-of-measure type by its code.
    ''' </summary>
    Public Function UOMTypeGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UOMTypeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

End Module
End Namespace
