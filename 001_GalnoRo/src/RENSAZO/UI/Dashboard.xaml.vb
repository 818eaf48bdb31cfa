' Declares a WPF Page subclass that adds no members of its own.
Namespace RENSAZO.UI
    Public Class Dashboard
        Inherits System.Windows.Controls.Page

    End Class
End Namespace
