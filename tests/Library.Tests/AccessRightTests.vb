Imports Janus.Windows.ButtonBar

Public Class AccessRightTests

    Public Sub New()
        Dialogs.Reset()
    End Sub

    ''' <summary>A form named and tagged as a Tree row, with a button bar of two groups.</summary>
    Private Shared Function BarOnForm(ByVal asFormName As String, ByVal aoTag As Object) As ButtonBar
        Dim loBar As New ButtonBar()
        Dim loEdit As New ButtonBarGroup("grpEdit")
        For Each lsKey In {"btnNew", "btnSave", "btnDelete"}
            loEdit.Items.Add(New ButtonBarItem(lsKey))
        Next
        Dim loPrint As New ButtonBarGroup("grpPrint")
        loPrint.Items.Add(New ButtonBarItem("btnPrint"))
        loBar.Groups.Add(loEdit)
        loBar.Groups.Add(loPrint)
        Dim loForm As New Form With {.Name = asFormName, .Tag = aoTag}
        loForm.Controls.Add(loBar)
        Return loBar
    End Function

    Private Shared Function Enabled(ByVal aoBar As ButtonBar) As String()
        Return aoBar.Groups.SelectMany(Function(g) g.Items.Where(Function(i) i.Enabled).Select(Function(i) g.Key & "." & i.Key)).ToArray()
    End Function

    <Fact>
    Public Sub GrantEnablesExactlyTheSignedInUsersButtons()
        TestServer.SignIn()
        ' Before Load every button is disabled (only this test loads the rights).
        Dim loBar = BarOnForm("frmJobOrder", "PCP")
        AccessRight.Grant(loBar)
        Assert.Empty(Enabled(loBar))

        AccessRight.Load()
        AccessRight.Grant(loBar)
        Assert.Equal({"grpEdit.btnNew", "grpEdit.btnSave", "grpPrint.btnPrint"}, Enabled(loBar))

        ' A form without a Tag is the row with an empty instance name (JO02, not granted to U001).
        Dim loUntagged = BarOnForm("frmJobOrder", Nothing)
        AccessRight.Grant(loUntagged)
        Assert.Empty(Enabled(loUntagged))

        Assert.True(AccessRight.Grant("JO01", "grpEdit", "btnSave"))
        Assert.False(AccessRight.Grant("JO01", "grpEdit", "btnDelete"))
        ' The four-string overload re-sorts the view the tree-code overload left behind.
        Assert.True(AccessRight.Grant("frmPurchase", "", "grpEdit", "btnNew"))
        Assert.False(AccessRight.Grant("frmJobOrder", "", "grpEdit", "btnNew"))
        Assert.Empty(Dialogs.All())
    End Sub

End Class
