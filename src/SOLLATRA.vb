Partial Public Class SOLLATRA


    Private Sub FormRegion1_FormRegionShowing(sender As Object, e As EventArgs) Handles Me.FormRegionShowing

    End Sub

    Private Sub FormRegion1_FormRegionClosed(sender As Object, e As EventArgs) Handles Me.FormRegionClosed

    End Sub

    Private Sub SOLLATRA_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        If MrSearch.LoginDialog.DirectiveToClose = True Then
        End If

        sender.removeitemstate()
    End Sub

    Private Sub SOLLATRA_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Private Sub SOLLATRA_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' CurrentItem is an Object, so UnRead is resolved at run time and an item without UnRead
        ' throws. Only an unread item gets written.
        If Me.OutlookFormRegion.Inspector.CurrentItem.UnRead = True Then Me.OutlookFormRegion.Inspector.CurrentItem.UnRead = False
        ' Every key press is swallowed, so the panel never receives typed characters.
        e.Handled = True
    End Sub

    Private Sub SOLLATRA_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown

    End Sub

End Class
