''' <summary>
''' Shows the program's title and assembly version when the form loads.
''' </summary>
Public Class start_info

    Private Sub start_info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl_title.Text = My.Application.Info.Title
        lbl_version.Text = "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
