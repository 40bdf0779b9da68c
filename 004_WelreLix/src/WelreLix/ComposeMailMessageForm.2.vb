Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form

End Class
End Namespace
