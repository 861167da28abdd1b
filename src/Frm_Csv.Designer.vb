<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Csv
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents Cmd_End As System.Windows.Forms.Button
	Public WithEvents Cmd_Reg As System.Windows.Forms.Button
	Public WithEvents Cmd_Reference As System.Windows.Forms.Button
	Public WithEvents Drv_csv As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents Dir_csv As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents Txt_Path As System.Windows.Forms.TextBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Lbl_Csv As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Cmd_End = New System.Windows.Forms.Button
        Me.Cmd_Reg = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Cmd_Reference = New System.Windows.Forms.Button
        Me.Drv_csv = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.Dir_csv = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.Txt_Path = New System.Windows.Forms.TextBox
        Me.Lbl_Csv = New System.Windows.Forms.Label
        Me.sfd = New System.Windows.Forms.SaveFileDialog
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cmd_End
        '
        Me.Cmd_End.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_End.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_End.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_End.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_End.Location = New System.Drawing.Point(328, 195)
        Me.Cmd_End.Name = "Cmd_End"
        Me.Cmd_End.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_End.Size = New System.Drawing.Size(73, 33)
        Me.Cmd_End.TabIndex = 5
        Me.Cmd_End.Text = "終了"
        Me.Cmd_End.UseVisualStyleBackColor = False
        '
        'Cmd_Reg
        '
        Me.Cmd_Reg.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Reg.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Reg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_Reg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Reg.Location = New System.Drawing.Point(244, 195)
        Me.Cmd_Reg.Name = "Cmd_Reg"
        Me.Cmd_Reg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Reg.Size = New System.Drawing.Size(73, 33)
        Me.Cmd_Reg.TabIndex = 4
        Me.Cmd_Reg.Text = "実行"
        Me.Cmd_Reg.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Cmd_Reference)
        Me.Frame1.Controls.Add(Me.Drv_csv)
        Me.Frame1.Controls.Add(Me.Dir_csv)
        Me.Frame1.Controls.Add(Me.Txt_Path)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(24, 24)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(389, 161)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "ＣＳＶ出力先"
        '
        'Cmd_Reference
        '
        Me.Cmd_Reference.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Reference.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Reference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Reference.Location = New System.Drawing.Point(320, 112)
        Me.Cmd_Reference.Name = "Cmd_Reference"
        Me.Cmd_Reference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Reference.Size = New System.Drawing.Size(47, 25)
        Me.Cmd_Reference.TabIndex = 3
        Me.Cmd_Reference.TabStop = False
        Me.Cmd_Reference.Text = "参照"
        Me.Cmd_Reference.UseVisualStyleBackColor = False
        '
        'Drv_csv
        '
        Me.Drv_csv.BackColor = System.Drawing.SystemColors.Window
        Me.Drv_csv.Cursor = System.Windows.Forms.Cursors.Default
        Me.Drv_csv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Drv_csv.FormattingEnabled = True
        Me.Drv_csv.Location = New System.Drawing.Point(8, 20)
        Me.Drv_csv.Name = "Drv_csv"
        Me.Drv_csv.Size = New System.Drawing.Size(121, 20)
        Me.Drv_csv.TabIndex = 0
        Me.Drv_csv.Visible = False
        '
        'Dir_csv
        '
        Me.Dir_csv.BackColor = System.Drawing.SystemColors.Window
        Me.Dir_csv.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dir_csv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dir_csv.FormattingEnabled = True
        Me.Dir_csv.IntegralHeight = False
        Me.Dir_csv.Location = New System.Drawing.Point(172, 20)
        Me.Dir_csv.Name = "Dir_csv"
        Me.Dir_csv.Size = New System.Drawing.Size(173, 20)
        Me.Dir_csv.TabIndex = 1
        Me.Dir_csv.Visible = False
        '
        'Txt_Path
        '
        Me.Txt_Path.AcceptsReturn = True
        Me.Txt_Path.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Path.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Path.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Path.Location = New System.Drawing.Point(8, 75)
        Me.Txt_Path.MaxLength = 0
        Me.Txt_Path.Name = "Txt_Path"
        Me.Txt_Path.ReadOnly = True
        Me.Txt_Path.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Path.Size = New System.Drawing.Size(367, 19)
        Me.Txt_Path.TabIndex = 2
        Me.Txt_Path.TabStop = False
        Me.Txt_Path.Text = "Text1"
        '
        'Lbl_Csv
        '
        Me.Lbl_Csv.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_Csv.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_Csv.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Csv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_Csv.Location = New System.Drawing.Point(12, 5)
        Me.Lbl_Csv.Name = "Lbl_Csv"
        Me.Lbl_Csv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_Csv.Size = New System.Drawing.Size(105, 17)
        Me.Lbl_Csv.TabIndex = 6
        Me.Lbl_Csv.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frm_Csv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(442, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cmd_End)
        Me.Controls.Add(Me.Cmd_Reg)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Lbl_Csv)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(10, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Csv"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CSV出力"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
#End Region 
End Class
