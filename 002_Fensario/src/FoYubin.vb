''' <summary>
''' Shows a list of entries fetched with funcFormGet under this form's name and the key "住所". It
''' hands the picked entry back through subFormLet under the key "選択" and then unloads itself. The
''' list is filled on the first activation after Load, not in Load itself. OK and double-click pass
''' the selected text, while Cancel passes an empty string.
''' </summary>
Public Class FoYubin

    Dim lbFormOpen As Boolean = False

    Private Sub FoYubin_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated fires each time the form regains focus, so the flag limits the fill to the
        ' first activation and keeps the current selection on later ones.
        If lbFormOpen = False Then
            lbFormOpen = True
            subDisplay()
        End If
    End Sub

    Private Sub FoYubin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        subDispClear(Me)
        lbFormOpen = False

    End Sub

    Private Sub LST_List_DoubleClick(sender As Object, e As EventArgs) Handles LST_List.DoubleClick
        subFormLet(funcStr(LST_List.Text), "選択", Me.Name)
        subUnLoadForm(Me)
    End Sub


    Private Sub LST_List_GotFocus(sender As Object, e As EventArgs) Handles LST_List.GotFocus
        subGotFocus(False, False, "")
    End Sub

    Private Sub LST_List_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LST_List.KeyPress

        If funcStrFldA(LST_List, e) = True Then
            subNextFldA(Nothing)
        End If
    End Sub

    Private Sub LST_List_LostFocus(sender As Object, e As EventArgs) Handles LST_List.LostFocus

        Call funcLostFocus(LST_List, "")

    End Sub

    Private Sub BTN_Ok_Click(sender As Object, e As EventArgs) Handles BTN_Ok.Click
        subFormLet(funcStr(LST_List.Text), "選択", Me.Name)
        subUnLoadForm(Me)
    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        subFormLet("", "選択", Me.Name)
        subUnLoadForm(Me)
    End Sub

    Private Sub subDisplay()
        Dim loCol As New Collection
        ' If funcFormGet fails, loCol stays the empty collection created above, so the list stays
        ' empty.
        On Error Resume Next
        LST_List.Items.Clear()

        loCol = funcFormGet(Me.Name, "住所")

        For liLp As Integer = 1 To loCol.Count
            LST_List.Items.Add(funcColGet(loCol, , liLp))
        Next

        If LST_List.Items.Count > 0 Then
            LST_List.SelectedIndex = 0
        End If
        On Error GoTo 0

    End Sub


End Class
