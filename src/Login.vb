' Holds the signed-in user's session in shared fields, so the whole program sees one login at a
' time. Load turns the company sequence into a code and runs the user-profile login query through
' App.GetDataSet. Only when that query returns exactly one table with exactly one row does it copy
' the user, employee, department and company details into the fields. The shared constructor
' starts every field empty or at None, so properties read before a successful Load return those
' values.
Namespace Library
Public Class Login

#Region " Variable "
    Private Shared msUserID As String
    Private Shared msLoginID As String
    Private Shared msPWD As String
    Private Shared miCompanySeqNum As EnumCompanySeq
    Private Shared msCompanyCode As String
    Private Shared miLangSeqNum As EnumLangSeq
    Private Shared msLanguage As String
    Private Shared msEngCompanyName As String
    Private Shared msBig5CompanyName As String
    Private Shared msGBCompanyName As String
    Private Shared msEmplCode As String
    Private Shared msBaseCurrency As String
    Private Shared msDepartMent As String

    ''' <summary>
    ''' Runs once, before the first use of any shared member.
    ''' </summary>
    Shared Sub New()

        msUserID = ""
        msLoginID = ""
        msPWD = ""
        miCompanySeqNum = EnumCompanySeq.None
        msCompanyCode = ""
        msLanguage = ""
        miLangSeqNum = EnumLangSeq.None
        msEngCompanyName = ""
        msBig5CompanyName = ""
        msGBCompanyName = ""
        msEmplCode = ""
        msBaseCurrency = ""
        msDepartMent = ""

    End Sub

#End Region

#Region " Property "
    ''' <summary>
    ''' UserID, LoginID, PWD, BaseCurrency, Language and DepartMent have no declared type and return
    ''' Object.
    ''' </summary>
    Public Shared ReadOnly Property UserID()
        Get
            Return msUserID
        End Get
    End Property

    Public Shared ReadOnly Property LoginID()
        Get
            Return msLoginID
        End Get
    End Property

    Public Shared ReadOnly Property PWD()
        Get
            Return msPWD
        End Get

    End Property

    Public Shared ReadOnly Property CompanySeqNum() As EnumCompanySeq
        Get
            Return miCompanySeqNum
        End Get
    End Property

    Public Shared ReadOnly Property CompanyCode() As String
        Get
            Return msCompanyCode
        End Get
    End Property

    Public Shared ReadOnly Property BaseCurrency()
        Get
            Return msBaseCurrency
        End Get
    End Property


    Public Shared ReadOnly Property EngCompanyName() As String
        Get
            Return msEngCompanyName
        End Get
    End Property

    Public Shared ReadOnly Property Big5CompanyName() As String
        Get
            Return msBig5CompanyName
        End Get
    End Property

    Public Shared ReadOnly Property GBCompanyName() As String
        Get
            Return msGBCompanyName
        End Get
    End Property

    Public Shared ReadOnly Property EmplCode() As String
        Get
            Return msEmplCode
        End Get
    End Property

    ''' <summary>
    ''' Exposes the enum as its integer value; MsgText treats 0 as English when it picks a text
    ''' column.
    ''' </summary>
    Public Shared ReadOnly Property LangSeqNum() As Integer
        Get
            Return CType(miLangSeqNum, Integer)
        End Get
    End Property

    Public Shared ReadOnly Property Language()
        Get
            Return msLanguage
        End Get
    End Property

    Public Shared ReadOnly Property DepartMent()
        Get
            Return msDepartMent
        End Get
    End Property



#End Region

#Region " Public Method "
    Public Shared Function Load(ByVal aLoginID As String, ByVal aPassword As String, ByVal aCompanySeq As EnumCompanySeq, ByVal aLangSeq As EnumLangSeq) As Boolean

        Dim ldbDataSet As CustDataSet
        Dim lsCompanyCode As String

        ' Company.Load runs on every call, before Company.Code is asked for the sequence's code.
        Company.Load()
        lsCompanyCode = Company.Code(aCompanySeq)
        ' The login ID, company code and password all go to the query, which alone decides whether
        ' they match.
        ldbDataSet = App.GetDataSet(SP.UserProfileLogin(aLoginID, lsCompanyCode, aPassword))

        If ldbDataSet IsNot Nothing Then
            ' Any other result, including no match or several matches, returns False and leaves
            ' the previous session values in place.
            If ldbDataSet.Tables.Count = 1 Then
                If ldbDataSet.Tables(0).Rows.Count = 1 Then
                    ' Each column is converted to String, so a DBNull in any of them throws out of
                    ' Load.
                    Dim lsUserID As String = ldbDataSet.Tables(0).Rows(0).Item("USRP_UserCode")
                    Dim lsRowCompanyCode As String = ldbDataSet.Tables(0).Rows(0).Item("USRP_CompanyCode")
                    Dim lsEmplCode As String = ldbDataSet.Tables(0).Rows(0).Item("USRP_EmplCode")
                    Dim lsDeptCode As String = ldbDataSet.Tables(0).Rows(0).Item("USRP_DeptCode")
                    msLoginID = aLoginID
                    msPWD = aPassword
                    msUserID = lsUserID
                    ' The stored company code comes from the returned row, not from the code
                    ' looked up for the request.
                    msCompanyCode = lsRowCompanyCode
                    msEmplCode = lsEmplCode

                    miCompanySeqNum = aCompanySeq
                    miLangSeqNum = aLangSeq
                    ' Company names and base currency are looked up by the sequence number passed
                    ' in.
                    msEngCompanyName = Company.Name_1(miCompanySeqNum)
                    msBig5CompanyName = Company.Name_2(miCompanySeqNum)
                    msGBCompanyName = Company.Name_3(miCompanySeqNum)
                    msBaseCurrency = Company.BaseCurrCode(miCompanySeqNum)
                    msDepartMent = lsDeptCode
                    ' A sequence other than ENG, CHT or CHS leaves Language empty, while
                    ' LangSeqNum still holds the value passed in.
                    Select Case miLangSeqNum
                        Case EnumLangSeq.ENG
                            msLanguage = "English"
                        Case EnumLangSeq.CHT
                            msLanguage = "繁體中文"
                        Case EnumLangSeq.CHS
                            msLanguage = "简体中文"
                        Case Else
                            msLanguage = ""
                    End Select
                    Return True
                End If
            End If
        End If

        Return False

    End Function

#End Region

End Class

End Namespace
