Public Class frm_settings

    ''' <summary>
    ''' Colours of the temporary points and lines, by names that Color.FromName knows.
    ''' </summary>
    Public Enum colors
        Yellow
        Red
        Green
        Blue
        Cyan
        Magenta
        Orange
        White
    End Enum
    ''' <summary>
    ''' NX line fonts, numbered as UFObj.DispProps.font takes them.
    ''' </summary>
    Public Enum fonts
        solid = 1
        dashed = 2
        phantom = 3
        centerline = 4
        dotted = 5
        long_dashed = 6
        dotted_dashed = 7
    End Enum

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' The saved settings are selected here rather than on Load, so a form that is never shown
        ' holds them too.
        For Each c As colors In [Enum].GetValues(GetType(colors))
            cmb_col.Items.Add(c)
        Next
        For Each f As fonts In [Enum].GetValues(GetType(fonts))
            cmb_font.Items.Add(f)
        Next
        cmb_col.SelectedItem = My.Settings.Temp_color
        cmb_font.SelectedItem = My.Settings.Temp_font
        chk_supp.Checked = My.Settings.suppress_display
        chk_temp.Checked = My.Settings.Temp_line
        chk_single.Checked = My.Settings.single_click
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        My.Settings.Temp_color = cmb_col.SelectedItem
        My.Settings.Temp_font = cmb_font.SelectedItem
        My.Settings.suppress_display = chk_supp.Checked
        My.Settings.Temp_line = chk_temp.Checked
        My.Settings.single_click = chk_single.Checked
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub
End Class
