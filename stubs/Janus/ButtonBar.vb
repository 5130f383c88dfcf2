' Stand-in for the commercial Janus ButtonBar control: only the members that src/AccessRight.vb
' calls. A ButtonBar is a real Control, so placed on a Form it answers FindForm.
Imports System.Collections.Generic
Imports System.Windows.Forms

Namespace Janus.Windows.ButtonBar

    Public Class ButtonBar
        Inherits Control

        Public ReadOnly Property Groups As New List(Of ButtonBarGroup)
    End Class

    Public Class ButtonBarGroup
        Public Property Key As String
        Public ReadOnly Property Items As New List(Of ButtonBarItem)

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class ButtonBarItem
        Public Property Key As String
        Public Property Enabled As Boolean = True

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class

End Namespace
