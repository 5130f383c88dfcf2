' Holds the company master rows as shared state and exposes each column as a read-only property
' indexed by EnumCompanySeq. Load fetches all companies through App.GetDataSet and marks the class
' loaded, and until then every property returns Nothing. Each property accepts the data only when
' it is one table of exactly three rows. It maps HongKong to row 1, ShenZhen to row 2 and
' GuangDong to row 0, so the fetch's row order decides which company each value belongs to.
Option Explicit On
Option Strict On


Namespace Library
Public Class Company


#Region " Public Member Variables " ' ============== Public Member Variables ==============

  ''' <summary>
  ''' Set only by Load, and it stays Nothing until then, which the property guards check first.
  ''' </summary>
  Private Shared mDataSet As DataSet
  ''' <summary>
  ''' True once Load has assigned mDataSet, even if the result lacks the three-row shape the
  ''' properties need.
  ''' </summary>
  Private Shared mbLoaded As Boolean

#End Region

  ''' <summary>
  ''' Returns the same DataSet object the properties read, so changes made through it are seen by
  ''' them.
  ''' </summary>
  Public Shared ReadOnly Property DataSet() As DataSet
    Get
      Return Company.mDataSet
    End Get
  End Property

  Public Shared ReadOnly Property Loaded() As Boolean
    Get
      Return Company.mbLoaded
    End Get
  End Property

#Region " Property Routine "

  ''' <summary>
  ''' Reads COMP_Code from the company's row. With two or four rows, or for EnumCompanySeq.None, no
  ''' case applies and Nothing is returned. A DBNull cell makes CStr throw instead.
  ''' </summary>
  Public Shared ReadOnly Property Code(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Code"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Code"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Code"))
        End Select
      End If
      Return Nothing
    End Get

  End Property

  ''' <summary>
  ''' Uses the same row mapping and guard as Code, reading COMP_Name_1; for example, ShenZhen
  ''' returns the third row's value.
  ''' </summary>
  Public Shared ReadOnly Property Name_1(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Name_1"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Name_1"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Name_1"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_Name_2 under the same three-row guard. GuangDong takes row 0, the first row Load
  ''' received.
  ''' </summary>
  Public Shared ReadOnly Property Name_2(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Name_2"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Name_2"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Name_2"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_Name_3. Each property repeats its own Select Case, so a change to the row mapping
  ''' must be made in every one of them.
  ''' </summary>
  Public Shared ReadOnly Property Name_3(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Name_3"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Name_3"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Name_3"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_Address_1 from the mapped row. A column name missing from the table makes DataRow
  ''' raise an ArgumentException rather than return Nothing.
  ''' </summary>
  Public Shared ReadOnly Property Address_1(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Address_1"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Address_1"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Address_1"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_Address_2 under the same guard; HongKong reads the second row.
  ''' </summary>
  Public Shared ReadOnly Property Address_2(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Address_2"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Address_2"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Address_2"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_Address_3. Returns Nothing, not an empty string, when the data is not loaded or
  ''' does not have three rows.
  ''' </summary>
  Public Shared ReadOnly Property Address_3(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Address_3"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Address_3"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Address_3"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Returns the mapped row's COMP_BaseCurrCode text, with the same Nothing result outside the
  ''' three-row shape.
  ''' </summary>
  Public Shared ReadOnly Property BaseCurrCode(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_BaseCurrCode"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_BaseCurrCode"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_BaseCurrCode"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Converts COMP_FiscalMonStart with CInt. Because the property is Integer, the final Return
  ''' Nothing yields 0, so callers cannot tell unloaded data from a stored zero.
  ''' </summary>
  Public Shared ReadOnly Property FiscalMonStart(ByVal aiCompany As EnumCompanySeq) As Integer
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CInt(mDataSet.Tables(0).Rows(1).Item("COMP_FiscalMonStart"))
          Case EnumCompanySeq.ShenZhen : Return CInt(mDataSet.Tables(0).Rows(2).Item("COMP_FiscalMonStart"))
          Case EnumCompanySeq.GuangDong : Return CInt(mDataSet.Tables(0).Rows(0).Item("COMP_FiscalMonStart"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Works like FiscalMonStart for COMP_FiscalMonEnd, including returning 0 when the guard fails or
  ''' the company is None.
  ''' </summary>
  Public Shared ReadOnly Property FiscalMonEnd(ByVal aiCompany As EnumCompanySeq) As Integer
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CInt(mDataSet.Tables(0).Rows(1).Item("COMP_FiscalMonEnd"))
          Case EnumCompanySeq.ShenZhen : Return CInt(mDataSet.Tables(0).Rows(2).Item("COMP_FiscalMonEnd"))
          Case EnumCompanySeq.GuangDong : Return CInt(mDataSet.Tables(0).Rows(0).Item("COMP_FiscalMonEnd"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_TaxCode from the mapped row, or gives Nothing when the guard fails.
  ''' </summary>
  Public Shared ReadOnly Property TaxCode(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_TaxCode"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_TaxCode"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_TaxCode"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_BankName. Like the other String properties, it gives Nothing before Load.
  ''' </summary>
  Public Shared ReadOnly Property BankName(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_BankName"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_BankName"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_BankName"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_BankAccount from the same row index as BankName for a given company, so the two
  ''' values come from one row.
  ''' </summary>
  Public Shared ReadOnly Property BankAccount(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_BankAccount"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_BankAccount"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_BankAccount"))
        End Select
      End If
      Return Nothing
    End Get
  End Property
  
  ''' <summary>
  ''' Reads COMP_Tel using the same index mapping, for example row 2 for ShenZhen.
  ''' </summary>
  Public Shared ReadOnly Property Tel(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Tel"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Tel"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Tel"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reads COMP_Fax, and gives Nothing for None or for any data shape other than one table of three
  ''' rows.
  ''' </summary>
  Public Shared ReadOnly Property Fax(ByVal aiCompany As EnumCompanySeq) As String
    Get
      If mDataSet IsNot Nothing AndAlso mDataSet.Tables.Count = 1 AndAlso mDataSet.Tables(0).Rows.Count = 3 Then
        Select Case aiCompany
          Case EnumCompanySeq.HongKong : Return CStr(mDataSet.Tables(0).Rows(1).Item("COMP_Fax"))
          Case EnumCompanySeq.ShenZhen : Return CStr(mDataSet.Tables(0).Rows(2).Item("COMP_Fax"))
          Case EnumCompanySeq.GuangDong : Return CStr(mDataSet.Tables(0).Rows(0).Item("COMP_Fax"))
        End Select
      End If
      Return Nothing
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Replaces the shared data set on each call, so the properties read the latest fetch. If
  ''' GetDataSet throws, mbLoaded keeps its previous value.
  ''' </summary>
  Public Shared Sub Load()
    mDataSet = App.GetDataSet(SP.CompanyGetAll())
    mbLoaded = True
  End Sub
End Class
End Namespace
