' Decides which toolbar buttons the signed-in user may use by looking them up in a per-user
' permission table. Load must run first: it fetches the table once and keeps its default view as
' shared state for every later check. The ButtonBar overload of Grant sets every button's Enabled
' flag, while the two Boolean overloads answer one lookup each.
Option Explicit On
Option Strict On


Namespace Library
Public Class AccessRight

  Private Shared mbEnabled As Boolean = True
  ''' <summary>
  ''' Shared view over the loaded permission rows. Each Grant overload sets its own Sort, so the
  ''' current order is whatever the last call left.
  ''' </summary>
  Private Shared mDV As DataView

#Region "Public Property"
  Public Shared ReadOnly Property Enabled() As Object
    Get
      Return mbEnabled
    End Get
  End Property

#End Region


  Public Shared Sub Load()
    mDV = App.GetDataSet(SP.GetUserFunctionItem(CStr(Login.UserID))).Tables(0).DefaultView
  End Sub


  Public Shared Sub Grant(ByVal ButtonBar As Janus.Windows.ButtonBar.ButtonBar)
    Dim lItem As Janus.Windows.ButtonBar.ButtonBarGroup
    Dim lButton As Janus.Windows.ButtonBar.ButtonBarItem
    Dim larKey(3) As String

    ' Before Load has run there is no view, so every button is disabled rather than left as
    ' designed.
    If mDV Is Nothing Then
      For Each lItem In ButtonBar.Groups
        For Each lButton In lItem.Items
          lButton.Enabled = False
        Next
      Next
    Else
      ' DataView.Find matches keys against the Sort columns in order, so larKey must hold form,
      ' instance, group and function in that order. Sort is reset here because the three-key
      ' overload changes it.
      mDV.Sort = "TREE_FormName, TREE_InstanceName, FI_ButtonGroupID, FI_ButtonFunctionID"

      For Each lItem In ButtonBar.Groups
        For Each lButton In lItem.Items
          larKey(0) = ButtonBar.FindForm.Name
          larKey(1) = CStr(IIf(ButtonBar.FindForm.Tag Is Nothing, "", ButtonBar.FindForm.Tag))
          larKey(2) = lItem.Key
          larKey(3) = lButton.Key
          If mDV.Find(larKey) > -1 Then
            lButton.Enabled = True
          Else
            lButton.Enabled = False
          End If
        Next
      Next
    End If
  End Sub

  ''' <summary>
  ''' Needs Load to have run, since mDV is used without a Nothing check. Returns True only when a
  ''' row matches all four values.
  ''' </summary>
  Public Shared Function Grant(ByVal aFormName As String, ByVal aInstanceName As String, ByVal aButtonGroupID As String, ByVal aButtonFunctionID As String) As Boolean
    Dim larKey(3) As String
    

    mDV.Sort = "TREE_FormName, TREE_InstanceName, FI_ButtonGroupID, FI_ButtonFunctionID"

    larKey(0) = aFormName
    larKey(1) = aInstanceName
    larKey(2) = aButtonGroupID
    larKey(3) = aButtonFunctionID
    If mDV.Find(larKey) > -1 Then
      Return True
    Else
      Return False
    End If

  End Function

  Public Shared Function Grant(ByVal aTreeCode As String, ByVal aButtonGroupID As String, ByVal aButtonFunctionID As String) As Boolean
    Dim larKey(2) As String


    ' Switches the shared view to the tree-code key and leaves it sorted that way for the next
    ' caller.
    mDV.Sort = "TREE_Code, FI_ButtonGroupID, FI_ButtonFunctionID"

    larKey(0) = aTreeCode
    larKey(1) = aButtonGroupID
    larKey(2) = aButtonFunctionID
    If mDV.Find(larKey) > -1 Then
      Return True
    Else
      Return False
    End If

  End Function

End Class
End Namespace
