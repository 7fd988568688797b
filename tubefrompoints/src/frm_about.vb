''' <summary>
''' Fills the About box from the program's assembly information when it loads, and closes it on OK.
''' </summary>
Public Class frm_about

    Private Sub frm_about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Everything shown comes from the program's assembly information.
        Me.Text = "About " & My.Application.Info.Title
        lbl_title.Text = My.Application.Info.Title
        lbl_version.Text = "Version " & My.Application.Info.Version.ToString
        lbl_company.Text = My.Application.Info.CompanyName
        lbl_copyright.Text = My.Application.Info.Copyright
        txt_description.Text = My.Application.Info.Description
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Me.Close()
    End Sub
End Class
