' Stand-in for MrSearch's sign-in dialog. A sign-in service is not rebuilt: nothing signs in here,
' so the dialog's flag stays False.
Namespace MrSearch
    Public Class LoginDialog
        Public Shared Property DirectiveToClose As Boolean
    End Class
End Namespace
