' Collects validation errors, each pairing a message with the tab index and form control it
' concerns, in a list built on CollectionBase. Add and Remove take only ErrorStackBase items, and
' the indexer casts each item back to that type.
Namespace Library
Public Class ErrorStack
    Inherits System.Collections.CollectionBase

    Public Sub Add(ByVal asError As ErrorStackBase)
        Me.List.Add(asError)
    End Sub

    Public Sub Remove(ByVal asError As ErrorStackBase)
        Me.List.Remove(asError)
    End Sub

    ''' <summary>
    ''' Zero-based, in the order items were added; an index out of range throws from the underlying
    ''' list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As ErrorStackBase
        Get
            Return CType(Me.List.Item(index), ErrorStackBase)
        End Get
    End Property
End Class

Public Class ErrorStackBase
#Region " Variables "
    Private mErrorMessage As String
    Private mTabIndex As Integer
    Private mControl As Windows.Forms.Control
#End Region

#Region " Properties "
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return Me.mErrorMessage
        End Get
    End Property

    Public ReadOnly Property TabIndex() As Integer
        Get
            Return Me.mTabIndex
        End Get
    End Property

    Public ReadOnly Property Control() As Windows.Forms.Control
        Get
            Return Me.mControl
        End Get
    End Property
#End Region

#Region " Constructor Method "
    ''' <summary>
    ''' All three values are fixed here and exposed read-only, so an entry never changes after
    ''' creation.
    ''' </summary>
    Public Sub New(ByVal aErrorMessage As String, ByVal aTabIndex As Integer, ByVal aControl As Windows.Forms.Control)
        Me.mErrorMessage = aErrorMessage
        Me.mTabIndex = aTabIndex
        Me.mControl = aControl
    End Sub

#End Region

End Class
End Namespace
