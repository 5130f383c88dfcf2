' Holds one employee's login, password, unit code and access level, all set together by
' LoadEmployee; only the login can be read back, through GetLoginID.
Namespace Library
Public Class Employee

#Region " Variables "
    Private LoginID As String
    Private Password As String
    Private UnitCode As String
    Private AccessLevel As String
#End Region

#Region " Properties "
    ''' <summary>
    ''' Declared without a type, so the property is Object and accepts any value.
    ''' </summary>
    Public Property GetLoginID()
        Get
            Return Me.LoginID
        End Get
        Set(ByVal Value)
            Me.LoginID = Value
        End Set
    End Property

#End Region

#Region " Methods "
    Public Sub LoadEmployee(ByVal aLoginID As String, ByVal aPassword As String, ByVal aUnitCode As String, ByVal aAccessLevel As String)
        Me.LoginID = aLoginID
        Me.Password = aPassword
        Me.UnitCode = aUnitCode
        Me.AccessLevel = aAccessLevel

    End Sub
#End Region

End Class
End Namespace
