Namespace GalnoRo
''' <summary>
''' The About box of the tray menu: the program's title, version, copyright and description on the
''' skin's small frame.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackgroundImage = frmMain.myGraphics.FrameAbout
        LabelTitle.Text = My.Application.Info.Title
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString()
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
End Namespace
