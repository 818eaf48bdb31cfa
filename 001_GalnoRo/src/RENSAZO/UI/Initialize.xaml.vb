' A startup window reloads the shared settings when it opens, hides itself if the settings ask to
' run minimized, and then passes control to MyApplication. Its close button shuts the application
' down.
#Region "Imports"

Imports System.Windows

Imports RENSAZO.ZENMEVO

#End Region

Namespace RENSAZO.UI
Public Class Initialize

    Public Sub New()

        InitializeComponent()
    End Sub

#Region "After Window Loaded"

    Public Sub FirstWindowLoad() Handles Me.Loaded

        ' Settings are read again from disk here, reflecting what PreLoadEvent saved during
        ' startup.
        MyApplication.AppSettings.LoadSettings()

        If MyApplication.AppSettings.AppSettings.IsRunMinimized Then
            Me.WindowState = Windows.WindowState.Minimized
            Me.ShowInTaskbar = False
            Me.Hide()
        Else
            Me.WindowState = Windows.WindowState.Normal
        End If
        Debug.Print("Initializing (Window loaded)")
        ' The window is stored as hInitialize before Run is called, so MyApplication holds a
        ' reference to it, even when it is hidden.
        MyApplication.hInitialize = Me
        MyApplication.Run()
    End Sub

#End Region

#Region "Window Events"

    Private Sub Drag()
        Me.DragMove()
    End Sub

    Private Sub CloseApp_button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        CloseApplication()
    End Sub

    Private Sub CloseApplication()
        Application.Current.Shutdown()
    End Sub

#End Region

End Class
End Namespace
