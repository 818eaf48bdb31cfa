Imports System.Linq.Expressions
Imports System.IO.Ports
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Forms

Namespace RENSAZO.UI
Partial Public Class Settings : Inherits System.Windows.Controls.Page

    Dim Skins As ArrayList = ZENMEVO.MyApplication.AppSettings.SkinSettings.ListofSkins
    Public Revision As New RevisionClass

    Public Sub New()
        Me.InitializeComponent() 'initialize the parts   
        ' Set after InitializeComponent, which creates the labels. OneWay, because the labels only
        ' show Revision's versions and never write back.
        Dim VersionBinding As New Data.Binding("SWVersion")
        VersionBinding.Source = Revision
        VersionBinding.Mode = Data.BindingMode.OneWay
        SWRevNumberLabel.SetBinding(ContentControl.ContentProperty, VersionBinding)

        Dim VersionBinding2 As New Data.Binding("FWVersion")
        VersionBinding2.Source = Revision
        VersionBinding2.Mode = Data.BindingMode.OneWay
        FWRevNumberLabel.SetBinding(ContentControl.ContentProperty, VersionBinding2)
    End Sub

    Private Sub GeneralSettingResetButton_Click(sender As Object, e As RoutedEventArgs) Handles GeneralSettingResetButton.Click
        ' The settings object is replaced first, then a fresh page is built and shown by name.
        ZENMEVO.MyApplication.AppSettings.AppSettings = New Core.AppSetup()
        ZENMEVO.MyApplication.hSettings = New Settings()
        ZENMEVO.MyApplication.hFrame.ChangeWindow("Settings")
    End Sub
End Class
End Namespace
