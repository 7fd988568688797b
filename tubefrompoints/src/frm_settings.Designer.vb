<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_settings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_col = New System.Windows.Forms.Label
        Me.cmb_col = New System.Windows.Forms.ComboBox
        Me.lbl_font = New System.Windows.Forms.Label
        Me.cmb_font = New System.Windows.Forms.ComboBox
        Me.chk_supp = New System.Windows.Forms.CheckBox
        Me.chk_temp = New System.Windows.Forms.CheckBox
        Me.chk_single = New System.Windows.Forms.CheckBox
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_col
        '
        Me.lbl_col.Location = New System.Drawing.Point(12, 15)
        Me.lbl_col.Name = "lbl_col"
        Me.lbl_col.Size = New System.Drawing.Size(110, 21)
        Me.lbl_col.TabIndex = 0
        Me.lbl_col.Text = "Temporary Color"
        '
        'cmb_col
        '
        Me.cmb_col.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_col.Location = New System.Drawing.Point(128, 12)
        Me.cmb_col.Name = "cmb_col"
        Me.cmb_col.Size = New System.Drawing.Size(130, 21)
        Me.cmb_col.TabIndex = 1
        '
        'lbl_font
        '
        Me.lbl_font.Location = New System.Drawing.Point(12, 42)
        Me.lbl_font.Name = "lbl_font"
        Me.lbl_font.Size = New System.Drawing.Size(110, 21)
        Me.lbl_font.TabIndex = 2
        Me.lbl_font.Text = "Temporary Line Font"
        '
        'cmb_font
        '
        Me.cmb_font.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_font.Location = New System.Drawing.Point(128, 39)
        Me.cmb_font.Name = "cmb_font"
        Me.cmb_font.Size = New System.Drawing.Size(130, 21)
        Me.cmb_font.TabIndex = 3
        '
        'chk_supp
        '
        Me.chk_supp.Location = New System.Drawing.Point(12, 69)
        Me.chk_supp.Name = "chk_supp"
        Me.chk_supp.Size = New System.Drawing.Size(246, 21)
        Me.chk_supp.TabIndex = 4
        Me.chk_supp.Text = "Suppress Display while building"
        '
        'chk_temp
        '
        Me.chk_temp.Location = New System.Drawing.Point(12, 93)
        Me.chk_temp.Name = "chk_temp"
        Me.chk_temp.Size = New System.Drawing.Size(246, 21)
        Me.chk_temp.TabIndex = 5
        Me.chk_temp.Text = "Show temporary Points and Lines"
        '
        'chk_single
        '
        Me.chk_single.Location = New System.Drawing.Point(12, 117)
        Me.chk_single.Name = "chk_single"
        Me.chk_single.Size = New System.Drawing.Size(246, 21)
        Me.chk_single.TabIndex = 6
        Me.chk_single.Text = "Pick Points with a single Click"
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(102, 148)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 7
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(183, 148)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 8
        Me.btn_cancel.Text = "Cancel"
        '
        'frm_settings
        '
        Me.AcceptButton = Me.btn_ok
        Me.CancelButton = Me.btn_cancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(270, 183)
        Me.Controls.Add(Me.lbl_col)
        Me.Controls.Add(Me.cmb_col)
        Me.Controls.Add(Me.lbl_font)
        Me.Controls.Add(Me.cmb_font)
        Me.Controls.Add(Me.chk_supp)
        Me.Controls.Add(Me.chk_temp)
        Me.Controls.Add(Me.chk_single)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.btn_cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_settings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_col As System.Windows.Forms.Label
    Friend WithEvents cmb_col As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_font As System.Windows.Forms.Label
    Friend WithEvents cmb_font As System.Windows.Forms.ComboBox
    Friend WithEvents chk_supp As System.Windows.Forms.CheckBox
    Friend WithEvents chk_temp As System.Windows.Forms.CheckBox
    Friend WithEvents chk_single As System.Windows.Forms.CheckBox
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button

End Class
