Public Class frmAboutBox

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'アセンブリ情報を表示
        Me.Text = String.Format("{0} のバージョン情報", My.Application.Info.Title)
        lblTitle.Text = My.Application.Info.Title
        ' The assembly version prints all four parts, e.g. 1.0.0.0.
        lblVersion.Text = String.Format("バージョン {0}", My.Application.Info.Version)
        lblCopyright.Text = My.Application.Info.Copyright
        lblDescription.Text = My.Application.Info.Description
    End Sub

End Class
