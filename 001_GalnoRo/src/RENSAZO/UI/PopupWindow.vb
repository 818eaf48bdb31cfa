Imports System.Windows
Imports System.Windows.Controls

Namespace RENSAZO.UI
    ''' <summary>
    ''' Dialog window showing one popup page. The opener sets Owner and calls ShowDialog; the page
    ''' closes it with Close.
    ''' </summary>
    Public Class PopupWindow
        Inherits Window

        Public Sub New(ByVal page As Page)
            Content = page
            Title = page.Title
            SizeToContent = SizeToContent.WidthAndHeight
            WindowStyle = WindowStyle.ToolWindow
            WindowStartupLocation = WindowStartupLocation.CenterOwner
            ResizeMode = ResizeMode.NoResize
        End Sub
    End Class
End Namespace
