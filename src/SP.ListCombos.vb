' Builds stored-procedure commands without running them, one new SqlCommand per call. Each method
' sets only the command type, the procedure name and its parameters, and returns the command for
' the caller to attach a connection to and execute. Most methods take no arguments and return a
' bare command for a lookup list. A few add caller filters, and some of these turn an empty filter
' into SQL NULL. Values taken from the shared Login object (company, language, employee and user)
' are read when the command is built, not when it runs, so a command kept across a login change
' still carries the old values.
Namespace Library

    Partial Public Module SP

        ''' <summary>
        ''' Builds the PRAdd4PM command from one row of a bound view, pairing the caller's purchase
        ''' type code with that row's values. No return type is declared, so the command comes back
        ''' typed as Object, and a caller that needs SqlCommand members must cast it.
        ''' </summary>
        Function PRAdd4PM(ByVal aoDRV As System.Data.DataRowView, _
                                 ByVal asPurchaseTypeCode As String)

            ' A fresh command per call, so changing parameters on one returned command never
            ' affects another.
            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PRAdd4PM"

            ' Unlike the other builders here, this block uses the name-and-value Add overload, so
            ' each parameter's SQL type and size are inferred from the runtime value rather than
            ' declared. A row cell that holds DBNull passes through unchanged and reaches the
            ' procedure as NULL.
            With oCmd.Parameters
                ' Both are sent as explicit NULLs, so the client supplies no number or order date.
                ' Any value for them has to come from the procedure itself.
                .Add("@PRNum", DBNull.Value)
                .Add("@OrderDate", DBNull.Value)
                .Add("@PurchaseType", asPurchaseTypeCode)
                ' Each indexer lookup by column name throws if the view's table lacks that column.
                ' The row passed in must therefore carry PA_PMNum, PA_PMLineNum, PMM_PrintNum,
                ' JOM_SONum, PA_ItemNum and PA_Qty.
                .Add("@PMNum", aoDRV("PA_PMNum"))
                .Add("@PMLineNum", aoDRV("PA_PMLineNum"))
                .Add("@PrintNum", aoDRV("PMM_PrintNum"))
                .Add("@SONum", aoDRV("JOM_SONum"))
                .Add("@ItemNum", aoDRV("PA_ItemNum"))
                ' The quantity keeps whatever type the row's column has, because inference follows
                ' the value. A decimal column goes as a decimal and an integer column as an int.
                .Add("@Qty", aoDRV("PA_Qty"))
                ' Now is the client machine's local clock at build time. A command built at 09:00
                ' and executed at 09:05 still sends 09:00.
                .Add("@DateOfUsage", Now)
                ' Both come from the shared Login when the command is built. A request added after
                ' a different user logs in carries that user's codes only if the command is
                ' rebuilt.
                .Add("@EmplCode", Login.EmplCode)
                .Add("@ActionBy", Login.UserID)

            End With

            ' No connection or transaction is set. The caller must assign them before executing,
            ' and must dispose the command.
            Return oCmd

        End Function

        ''' <summary>
        ''' Builds the PRList query command from seven caller filters plus company and language
        ''' taken from Login. Its parameter names, types, sizes and order are identical to
        ''' PRList4Pap; only the procedure name differs. A change to one list's parameters normally
        ''' has to be made in both.
        ''' </summary>
        Function PRList(ByVal asMatTypeCode As String, _
                            ByVal asPrintNum As String, _
                            ByVal asPrintName As String, _
                            ByVal asCreator As String, _
                            ByVal asPurchaseType As String, _
                            ByVal asItemNum As String, _
                            ByVal asStatusCode As String _
                            ) As SqlClient.SqlCommand

            ' Nothing here touches a connection, so building the command never fails on database
            ' state. Errors surface only when the caller executes it.
            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PRList"

            With oCmd.Parameters
                ' Strings are passed as given, with no empty-to-NULL mapping, so "" reaches the
                ' procedure as an empty string. A Nothing argument leaves Value as Nothing rather
                ' than DBNull. The declared sizes cap what SqlClient sends: for example, a
                ' 12-character material type code goes out as its first 10 characters.
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                ' The company filter is not a parameter of this method. It always comes from the
                ' logged-in company, so callers cannot list another company's requests through it.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' PrintName is the only NVarChar parameter in the list. Names in non-Latin scripts
                ' survive here, while the VarChar parameters depend on the server's code page.
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@Creator", SqlDbType.VarChar, 10).Value = asCreator
                .Add("@PurchaseType", SqlDbType.VarChar, 10).Value = asPurchaseType
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' TinyInt only holds 0 to 255, so Login.LangSeqNum must fall in that range.
                ' Otherwise the value cannot be sent when the command executes.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With

            Return oCmd

        End Function

        'For PAP (Prepayment PR List)
        Function PRList4Pap(ByVal asMatTypeCode As String, _
                            ByVal asPrintNum As String, _
                            ByVal asPrintName As String, _
                            ByVal asCreator As String, _
                            ByVal asPurchaseType As String, _
                            ByVal asItemNum As String, _
                            ByVal asStatusCode As String _
                            ) As SqlClient.SqlCommand

            ' PRList4Pap runs the same nine parameters against a separate procedure. Any
            ' difference in rows returned lies in the procedure, not in this client code.
            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PRList4Pap"

            With oCmd.Parameters
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@Creator", SqlDbType.VarChar, 10).Value = asCreator
                .Add("@PurchaseType", SqlDbType.VarChar, 10).Value = asPurchaseType
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With

            Return oCmd

        End Function

        ''' <summary>
        ''' This starts the run of parameterless lookup builders. Each sets only the type and
        ''' procedure name, so any filtering or ordering of the list rows is decided entirely by the
        ''' procedure. Each returns a new command with no connection.
        ''' </summary>
        Function AccountListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "AccountListCombo"

            ' The procedure name is the only thing tying the method to the database. Renaming a
            ' procedure on the server means editing its CommandText string here.
            Return oCmd

        End Function

        Function AddressTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "AddressTypeListCombo"

            Return oCmd

        End Function

        Function AreaListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "AreaListCombo"

            Return oCmd

        End Function

        Function BackListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "BackListCombo"

            Return oCmd

        End Function

        Function BindingTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "BindingTypeListCombo"

            Return oCmd

        End Function

        Function BoxTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "BoxTypeListCombo"

            Return oCmd

        End Function

        Function BookTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "BookTypeListCombo"

            Return oCmd

        End Function

        Function CaseBoundListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CaseBoundListCombo"

            Return oCmd

        End Function

        Function ColourSepInstListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ColourSepInstListCombo"

            Return oCmd

        End Function

        Function ColourSepReqListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ColourSepReqListCombo"

            Return oCmd

        End Function

        Function ColourSepTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ColourSepTypeListCombo"

            Return oCmd

        End Function

        Function CorrectionTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CorrectionTypeListCombo"

            Return oCmd

        End Function

        Function CountryListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CountryListCombo"

            Return oCmd

        End Function

        Function TermListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "TermListCombo"

            Return oCmd

        End Function
        Function CreditLineListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CreditLineListCombo"

            Return oCmd

        End Function
        ''' <summary>
        ''' The company code is optional and defaults to "". An omitted argument therefore sends
        ''' NULL rather than a company filter, which lets callers ask for the unfiltered list.
        ''' </summary>
        Function CurrencyListCombo(Optional ByVal asCompanyCode As String = "") As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CurrencyListCombo"
            With oCmd.Parameters
                ' VB's string = treats Nothing and "" as equal, so both omitted and Nothing
                ' arguments send DBNull, while "ABC" is sent as "ABC". IIf evaluates both arms and
                ' returns Object, which is why the DBNull and String results can share one
                ' expression.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asCompanyCode = "", DBNull.Value, asCompanyCode)
            End With
            Return oCmd

        End Function

        Function CustGroupListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CustGroupListCombo"

            Return oCmd

        End Function

        Function DepartmentListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "DepartmentListCombo"

            Return oCmd

        End Function

        Function PortListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PortListCombo"

            Return oCmd

        End Function

        Function DistrictListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "DistrictListCombo"

            Return oCmd

        End Function

        Function DueCalMethodListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "DueCalMethodListCombo"

            Return oCmd

        End Function

        Function EmployeeTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "EmployeeTypeListCombo"

            Return oCmd

        End Function

        Function EndsTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "EndsTypeListCombo"

            Return oCmd

        End Function

        Function FilmTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "FilmTypeListCombo"

            Return oCmd

        End Function

        Function FinishingListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "FinishingListCombo"

            Return oCmd

        End Function

        Function FreightForwarderListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "FreightForwarderListCombo"

            Return oCmd

        End Function

        Function GlueTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "GlueTypeListCombo"

            Return oCmd

        End Function

        Function LangTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "LangTypeListCombo"

            Return oCmd

        End Function

        Function LoadingPortListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "LoadingPortListCombo"

            Return oCmd

        End Function

        Function NotchBoundListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "NotchBoundListCombo"

            Return oCmd

        End Function

        Function PackingUnitListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PackingUnitListCombo"

            Return oCmd

        End Function

        Function PalletLocationListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PalletLocationListCombo"

            Return oCmd

        End Function

        Function PalletTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PalletTypeListCombo"

            Return oCmd

        End Function

        Function PalletTypeNegListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PalletTypeNegListCombo"

            Return oCmd

        End Function

        Function PaperBackListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PaperBackListCombo"

            Return oCmd

        End Function

        Function PaperFormListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PaperFormListCombo"

            Return oCmd

        End Function

        Function PaperSourceListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PaperSourceListCombo"

            Return oCmd

        End Function

        Function PaperTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PaperTypeListCombo"

            Return oCmd

        End Function

        Function PPLaminateListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PPLaminateListCombo"

            Return oCmd

        End Function

        Function PPPaperSourceListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PPPaperSourceListCombo"

            Return oCmd

        End Function

        Function PriceTermListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PriceTermListCombo"

            Return oCmd

        End Function

        Function ProofTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ProofTypeListCombo"

            Return oCmd

        End Function

        Function SpecialBindListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "SpecialBindListCombo"

            Return oCmd

        End Function

        Function SuppGroupListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "SuppGroupListCombo"

            Return oCmd

        End Function

        Function SuppTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "SuppTypeListCombo"

            Return oCmd

        End Function

        Function TransportTYpeL1ListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "TransportTYpeL1ListCombo"

            Return oCmd

        End Function

        Function UnitListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "UnitListCombo"

            Return oCmd

        End Function

        Function UOMTypeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "UOMTypeListCombo"

            Return oCmd

        End Function

        Function ViaListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ViaListCombo"

            Return oCmd

        End Function

        Function WarehousemanListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "WarehousemanListCombo"

            Return oCmd

        End Function

        Function WiroBoundListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "WiroBoundListCombo"

            Return oCmd

        End Function

        Function WiroHoleListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "WiroHoleListCombo"

            Return oCmd

        End Function

        Function WorkCentreListCombo(Optional ByVal asWorkCentreTypeCode As String = "") As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "WorkCentreListCombo"
            With oCmd.Parameters
                ' Codes longer than 10 characters are cut to the declared size before sending,
                ' just as for the other VarChar(10) parameters here.
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
            End With
            Return oCmd

        End Function

        Function ItemTypeCodeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ItemTypeCodeListCombo"

            Return oCmd

        End Function

        Function ItemBrandListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ItemBrandListCombo"

            Return oCmd

        End Function

        Function ItemAC1ListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ItemAC1ListCombo"

            Return oCmd

        End Function

        Function ItemAC2ListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ItemAC2ListCombo"

            Return oCmd

        End Function

        ''' <summary>
        ''' The type code is required here, yet "" and Nothing are still mapped to NULL. Passing ""
        ''' therefore gives the procedure the same NULL that the optional-argument methods send by
        ''' default.
        ''' </summary>
        Function ItemAC3ListCombo(ByVal asTypeCode As String) As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ItemAC3ListCombo"
            With oCmd.Parameters
                .Add("@TypeCode", SqlDbType.VarChar, 10).Value = IIf(asTypeCode = "", DBNull.Value, asTypeCode)
            End With
            Return oCmd

        End Function

        ''' <summary>
        ''' Parameterless like the other combo builders. It returns the command directly after
        ''' setting the name, with no parameter block.
        ''' </summary>
        Function ColorListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ColorListCombo"
            Return oCmd

        End Function

        Function CItemTypeCodeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CItemTypeCodeListCombo"

            Return oCmd

        End Function

        Function VATListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "VATListCombo"

            Return oCmd

        End Function

        Function PrintMachineListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "PrintMachineListCombo"

            Return oCmd

        End Function

        Function BindMachineListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "BindMachineListCombo"

            Return oCmd

        End Function

        Function LoginGroupListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "LoginGroupListCombo"

            Return oCmd

        End Function

        Function MaintScheduleListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "MaintScheduleListCombo"

            Return oCmd

        End Function

        Function HolidayCalendarListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "HolidayCalendarListCombo"

            Return oCmd

        End Function

        Function ExtraPaperSheetListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ExtraPaperSheetListCombo"

            Return oCmd

        End Function

        Function ExtraPaperRollListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ExtraPaperRollListCombo"

            Return oCmd

        End Function

        Function ChargeListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ChargeListCombo"

            Return oCmd

        End Function

        ''' <summary>
        ''' Unlike the filters above, this code is sent without empty-to-NULL mapping. An empty
        ''' string arrives as an empty NVarChar(20), and longer values are cut to 20 characters.
        ''' </summary>
        Function ChargeTypeDescListCombo(ByVal asCHGTDCode As String) As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "ChargeTypeDescListCombo"
            With oCmd.Parameters
                .Add("@CHGTDCode", SqlDbType.NVarChar, 20).Value = asCHGTDCode
            End With
            Return oCmd

        End Function

        '************* Warehouse
        Function WarehouseList() As SqlClient.SqlCommand

            ' Uses the WareHouseList procedure, which is separate from the WareHouseListCombo
            ' procedure built just below. Both take no parameters, so the two differ only in what
            ' the server returns.
            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "WareHouseList"

            Return oCmd

        End Function

        Function WarehouseListCombo() As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "WareHouseListCombo"

            Return oCmd

        End Function

        ''' <summary>
        ''' The purchase owner code goes through unchanged, so "" is sent as an empty string rather
        ''' than NULL.
        ''' </summary>
        Function WarehouseList4GRN(ByVal asPurchaseOwnerCode As String) As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "WareHouseList4GRN"
            With oCmd.Parameters
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
            End With
            Return oCmd

        End Function

        ''' <summary>
        ''' Takes the same single parameter as WarehouseList4GRN but names a different procedure. A
        ''' change to the parameter's name or size usually belongs in both methods.
        ''' </summary>
        Function WarehouseList4RtnToVen(ByVal asPurchaseOwnerCode As String) As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "WarehouseList4RtnToVen"
            With oCmd.Parameters
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
            End With
            Return oCmd

        End Function

        Function AllItemListCombo(ByVal asMatTypeCode As String) As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "AllItemListCombo"
            With oCmd.Parameters
                ' No empty-to-NULL mapping, so "" is passed as an empty VarChar(10).
                .Add("@Type", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
            Return oCmd

        End Function

        '****Customer

        Public Function CustProfileList(ByVal asCode As String, ByVal asCompanyCode As String, _
                                       ByVal asName As String) As SqlClient.SqlCommand

            ' The company code comes from the caller here, whereas PRList reads it from Login.
            ' This lets a caller query a company other than the logged-in one. The employee code
            ' is always taken from Login.
            Dim oCmd As New SqlClient.SqlCommand()
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CustProfileList"
            With oCmd.Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                ' Name is NVarChar(60), so Unicode names pass through, but anything past 60
                ' characters is cut before sending.
                .Add("@Name", SqlDbType.NVarChar, 60).Value = asName
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                ' No size is declared for this VarChar, so SqlClient infers it from the length of
                ' the employee code at execution time.
                .Add("@Empl_Code", SqlDbType.VarChar).Value = Login.EmplCode
            End With

            Return oCmd
        End Function

        Public Function CustProfileDel(ByVal asCode As String) As SqlClient.SqlCommand

            Dim oCmd As New SqlClient.SqlCommand
            oCmd.CommandType = CommandType.StoredProcedure
            oCmd.CommandText = "CustProfileDel"
            With oCmd.Parameters
                ' The 10-character size matches @Code in CustProfileList. A longer code is cut to
                ' 10 characters and would target a different key than the caller passed.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
            ' Like every builder in this module, it returns an unexecuted command. The delete
            ' happens only when the caller runs it on a connection.
            Return oCmd

        End Function

    End Module

End Namespace
