<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_main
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_main))
        Me.btn_exit = New System.Windows.Forms.Button
        Me.btn_run = New System.Windows.Forms.Button
        Me.lst_log = New System.Windows.Forms.ListBox
        Me.btn_clear = New System.Windows.Forms.Button
        Me.btn_pnts = New System.Windows.Forms.Button
        Me.pnl_buttons = New System.Windows.Forms.Panel
        Me.pnl_tab = New System.Windows.Forms.TableLayoutPanel
        Me.chk_spline = New System.Windows.Forms.CheckBox
        Me.lbl_crvrad = New System.Windows.Forms.Label
        Me.lbl_diam_out = New System.Windows.Forms.Label
        Me.lbl_diam_in = New System.Windows.Forms.Label
        Me.txt_crvrad = New System.Windows.Forms.TextBox
        Me.txt_diam_out = New System.Windows.Forms.TextBox
        Me.txt_diam_in = New System.Windows.Forms.TextBox
        Me.btn_test = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_settings = New System.Windows.Forms.Button
        Me.btn_about = New System.Windows.Forms.Button
        Me.pnl_bottom = New System.Windows.Forms.Panel
        Me.pnl_buttons.SuspendLayout()
        Me.pnl_tab.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_exit
        '
        Me.btn_exit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_exit.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.pnl_tab.SetColumnSpan(Me.btn_exit, 2)
        Me.btn_exit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_exit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_exit.Location = New System.Drawing.Point(203, 116)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(78, 23)
        Me.btn_exit.TabIndex = 0
        Me.btn_exit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.btn_exit, "Exit Program")
        Me.btn_exit.UseVisualStyleBackColor = False
        '
        'btn_run
        '
        Me.btn_run.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_run.Location = New System.Drawing.Point(68, 5)
        Me.btn_run.Name = "btn_run"
        Me.btn_run.Size = New System.Drawing.Size(75, 23)
        Me.btn_run.TabIndex = 1
        Me.btn_run.Text = "Create Tube"
        Me.btn_run.UseVisualStyleBackColor = True
        Me.btn_run.Visible = False
        '
        'lst_log
        '
        Me.lst_log.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst_log.FormattingEnabled = True
        Me.lst_log.IntegralHeight = False
        Me.lst_log.Location = New System.Drawing.Point(2, 150)
        Me.lst_log.Name = "lst_log"
        Me.lst_log.Size = New System.Drawing.Size(288, 88)
        Me.lst_log.TabIndex = 2
        '
        'btn_clear
        '
        Me.btn_clear.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_clear.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btn_clear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_clear.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_clear.Location = New System.Drawing.Point(109, 5)
        Me.btn_clear.Name = "btn_clear"
        Me.btn_clear.Size = New System.Drawing.Size(75, 23)
        Me.btn_clear.TabIndex = 3
        Me.btn_clear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btn_clear, "Clear the Contents of the Log.")
        Me.btn_clear.UseVisualStyleBackColor = False
        '
        'btn_pnts
        '
        Me.btn_pnts.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_pnts.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.pnl_tab.SetColumnSpan(Me.btn_pnts, 2)
        Me.btn_pnts.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_pnts.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_pnts.Location = New System.Drawing.Point(9, 116)
        Me.btn_pnts.Name = "btn_pnts"
        Me.btn_pnts.Size = New System.Drawing.Size(78, 23)
        Me.btn_pnts.TabIndex = 4
        Me.btn_pnts.Text = "Points"
        Me.ToolTip1.SetToolTip(Me.btn_pnts, "Click to enter Tube Corner Points." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The Tube will be created immediately" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "after the las" & _
                "t Point is given.")
        Me.btn_pnts.UseVisualStyleBackColor = False
        '
        'pnl_buttons
        '
        Me.pnl_buttons.Controls.Add(Me.pnl_tab)
        Me.pnl_buttons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_buttons.Location = New System.Drawing.Point(0, 0)
        Me.pnl_buttons.Name = "pnl_buttons"
        Me.pnl_buttons.Size = New System.Drawing.Size(292, 147)
        Me.pnl_buttons.TabIndex = 5
        '
        'pnl_tab
        '
        Me.pnl_tab.BackgroundImage = My.Resources.Resources.rohrleitung
        Me.pnl_tab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnl_tab.ColumnCount = 6
        Me.pnl_tab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66733!))
        Me.pnl_tab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66733!))
        Me.pnl_tab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66734!))
        Me.pnl_tab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66567!))
        Me.pnl_tab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66567!))
        Me.pnl_tab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.pnl_tab.Controls.Add(Me.btn_pnts, 0, 3)
        Me.pnl_tab.Controls.Add(Me.btn_exit, 4, 3)
        Me.pnl_tab.Controls.Add(Me.chk_spline, 2, 3)
        Me.pnl_tab.Controls.Add(Me.lbl_crvrad, 0, 0)
        Me.pnl_tab.Controls.Add(Me.lbl_diam_out, 0, 1)
        Me.pnl_tab.Controls.Add(Me.lbl_diam_in, 0, 2)
        Me.pnl_tab.Controls.Add(Me.txt_crvrad, 2, 0)
        Me.pnl_tab.Controls.Add(Me.txt_diam_out, 2, 1)
        Me.pnl_tab.Controls.Add(Me.txt_diam_in, 2, 2)
        Me.pnl_tab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_tab.Location = New System.Drawing.Point(0, 0)
        Me.pnl_tab.Name = "pnl_tab"
        Me.pnl_tab.RowCount = 4
        Me.pnl_tab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnl_tab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnl_tab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnl_tab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnl_tab.Size = New System.Drawing.Size(292, 147)
        Me.pnl_tab.TabIndex = 11
        '
        'chk_spline
        '
        Me.chk_spline.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_spline.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_spline.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chk_spline.Checked = My.MySettings.Default.use_spline
        Me.pnl_tab.SetColumnSpan(Me.chk_spline, 2)
        Me.chk_spline.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_spline.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "use_spline", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chk_spline.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_spline.Location = New System.Drawing.Point(105, 116)
        Me.chk_spline.Name = "chk_spline"
        Me.chk_spline.Size = New System.Drawing.Size(78, 23)
        Me.chk_spline.TabIndex = 11
        Me.chk_spline.Text = "Use Spline"
        Me.chk_spline.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chk_spline, "Use a Spline of Degree 1 instead of" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "single Points for Centerline Definition.")
        Me.chk_spline.UseVisualStyleBackColor = False
        '
        'lbl_crvrad
        '
        Me.lbl_crvrad.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_crvrad.BackColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnl_tab.SetColumnSpan(Me.lbl_crvrad, 2)
        Me.lbl_crvrad.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_crvrad.Image = My.Resources.Resources.lbl1
        Me.lbl_crvrad.Location = New System.Drawing.Point(10, 3)
        Me.lbl_crvrad.Name = "lbl_crvrad"
        Me.lbl_crvrad.Size = New System.Drawing.Size(75, 30)
        Me.lbl_crvrad.TabIndex = 9
        Me.lbl_crvrad.Text = "Centerline" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Radius"
        Me.lbl_crvrad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_diam_out
        '
        Me.lbl_diam_out.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_diam_out.BackColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnl_tab.SetColumnSpan(Me.lbl_diam_out, 2)
        Me.lbl_diam_out.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_diam_out.Image = My.Resources.Resources.lbl2
        Me.lbl_diam_out.Location = New System.Drawing.Point(10, 39)
        Me.lbl_diam_out.Name = "lbl_diam_out"
        Me.lbl_diam_out.Size = New System.Drawing.Size(75, 30)
        Me.lbl_diam_out.TabIndex = 10
        Me.lbl_diam_out.Text = "Outer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Diameter"
        Me.lbl_diam_out.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_diam_in
        '
        Me.lbl_diam_in.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_diam_in.BackColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnl_tab.SetColumnSpan(Me.lbl_diam_in, 2)
        Me.lbl_diam_in.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_diam_in.Image = My.Resources.Resources.lbl3
        Me.lbl_diam_in.Location = New System.Drawing.Point(10, 75)
        Me.lbl_diam_in.Name = "lbl_diam_in"
        Me.lbl_diam_in.Size = New System.Drawing.Size(75, 30)
        Me.lbl_diam_in.TabIndex = 10
        Me.lbl_diam_in.Text = "Inner" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Diameter"
        Me.lbl_diam_in.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_crvrad
        '
        Me.txt_crvrad.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_crvrad.BackColor = System.Drawing.Color.White
        Me.txt_crvrad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_crvrad.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "c_rad", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txt_crvrad.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_crvrad.Location = New System.Drawing.Point(99, 7)
        Me.txt_crvrad.Name = "txt_crvrad"
        Me.txt_crvrad.Size = New System.Drawing.Size(40, 21)
        Me.txt_crvrad.TabIndex = 6
        Me.txt_crvrad.Text = My.MySettings.Default.c_rad
        Me.txt_crvrad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txt_crvrad, "Enter Corner Radius of Centerline.")
        '
        'txt_diam_out
        '
        Me.txt_diam_out.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_diam_out.BackColor = System.Drawing.Color.White
        Me.txt_diam_out.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_diam_out.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "diam_out", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txt_diam_out.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_diam_out.Location = New System.Drawing.Point(99, 43)
        Me.txt_diam_out.Name = "txt_diam_out"
        Me.txt_diam_out.Size = New System.Drawing.Size(40, 21)
        Me.txt_diam_out.TabIndex = 7
        Me.txt_diam_out.Text = My.MySettings.Default.diam_out
        Me.txt_diam_out.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txt_diam_out, "Enter outer Tube Diameter.")
        '
        'txt_diam_in
        '
        Me.txt_diam_in.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_diam_in.BackColor = System.Drawing.Color.White
        Me.txt_diam_in.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_diam_in.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "diam_in", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txt_diam_in.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_diam_in.Location = New System.Drawing.Point(99, 79)
        Me.txt_diam_in.Name = "txt_diam_in"
        Me.txt_diam_in.Size = New System.Drawing.Size(40, 21)
        Me.txt_diam_in.TabIndex = 8
        Me.txt_diam_in.Text = My.MySettings.Default.diam_in
        Me.txt_diam_in.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txt_diam_in, "Enter inner Tube Diameter.")
        '
        'btn_test
        '
        Me.btn_test.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_test.Location = New System.Drawing.Point(176, 5)
        Me.btn_test.Name = "btn_test"
        Me.btn_test.Size = New System.Drawing.Size(39, 23)
        Me.btn_test.TabIndex = 11
        Me.btn_test.Text = "Test"
        Me.btn_test.UseVisualStyleBackColor = True
        Me.btn_test.Visible = False
        '
        'btn_settings
        '
        Me.btn_settings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_settings.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btn_settings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_settings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_settings.Location = New System.Drawing.Point(9, 5)
        Me.btn_settings.Name = "btn_settings"
        Me.btn_settings.Size = New System.Drawing.Size(75, 23)
        Me.btn_settings.TabIndex = 12
        Me.btn_settings.Text = "Settings"
        Me.ToolTip1.SetToolTip(Me.btn_settings, "Enter Program Settings")
        Me.btn_settings.UseVisualStyleBackColor = False
        '
        'btn_about
        '
        Me.btn_about.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_about.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btn_about.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_about.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_about.Location = New System.Drawing.Point(206, 5)
        Me.btn_about.Name = "btn_about"
        Me.btn_about.Size = New System.Drawing.Size(75, 23)
        Me.btn_about.TabIndex = 13
        Me.btn_about.Text = "About"
        Me.ToolTip1.SetToolTip(Me.btn_about, "Show the About Box")
        Me.btn_about.UseVisualStyleBackColor = False
        '
        'pnl_bottom
        '
        Me.pnl_bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(194, Byte), Integer))
        Me.pnl_bottom.Controls.Add(Me.btn_clear)
        Me.pnl_bottom.Controls.Add(Me.btn_settings)
        Me.pnl_bottom.Controls.Add(Me.btn_about)
        Me.pnl_bottom.Controls.Add(Me.btn_run)
        Me.pnl_bottom.Controls.Add(Me.btn_test)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 242)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.Size = New System.Drawing.Size(292, 31)
        Me.pnl_bottom.TabIndex = 14
        '
        'frm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.pnl_buttons)
        Me.Controls.Add(Me.lst_log)
        Me.Controls.Add(Me.pnl_bottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = My.MySettings.Default.pos
        Me.MinimumSize = New System.Drawing.Size(300, 175)
        Me.Name = "frm_main"
        Me.Text = "  Tube from Points"
        Me.TopMost = True
        Me.pnl_buttons.ResumeLayout(False)
        Me.pnl_tab.ResumeLayout(False)
        Me.pnl_tab.PerformLayout()
        Me.pnl_bottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents btn_run As System.Windows.Forms.Button
    Friend WithEvents lst_log As System.Windows.Forms.ListBox
    Friend WithEvents btn_clear As System.Windows.Forms.Button
    Friend WithEvents btn_pnts As System.Windows.Forms.Button
    Friend WithEvents pnl_buttons As System.Windows.Forms.Panel
    Friend WithEvents txt_diam_in As System.Windows.Forms.TextBox
    Friend WithEvents txt_diam_out As System.Windows.Forms.TextBox
    Friend WithEvents txt_crvrad As System.Windows.Forms.TextBox
    Friend WithEvents lbl_crvrad As System.Windows.Forms.Label
    Friend WithEvents lbl_diam_in As System.Windows.Forms.Label
    Friend WithEvents lbl_diam_out As System.Windows.Forms.Label
    Friend WithEvents btn_test As System.Windows.Forms.Button
    Friend WithEvents pnl_tab As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chk_spline As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_settings As System.Windows.Forms.Button
    Friend WithEvents btn_about As System.Windows.Forms.Button
    Friend WithEvents pnl_bottom As System.Windows.Forms.Panel

End Class
