' Outlook form region that hides itself on load, marks the inspected item read on any key press,
' and passes each key press to keyhandler.
Partial Public Class SOLLATRA

    Private Sub SOLLATRA_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Visible = False
    End Sub

    Private Sub SOLLATRA_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Clears the current item's unread flag before the key is handled.
        If Me.OutlookFormRegion.Inspector.CurrentItem.UnRead = True Then Me.OutlookFormRegion.Inspector.CurrentItem.UnRead = False
        Call keyhandler(e.KeyChar, e)
    End Sub

    Private Sub SOLLATRA_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Escape
                ' Marking Escape as an input key lets it raise KeyPress here instead of being
                ' consumed as a dialog key.
                e.IsInputKey = True
        End Select

    End Sub

End Class
