Partial Class Frm_Entry
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "

    '注意 : 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Lst_Treatment = New System.Windows.Forms.ListBox
		Me.Txt_PublicPay2 = New System.Windows.Forms.TextBox
		Me.Txt_PublicPay1 = New System.Windows.Forms.TextBox
		Me.Lst_City = New System.Windows.Forms.ListBox
		Me.Txt_Eda = New System.Windows.Forms.TextBox
		Me.Cmd_Link = New System.Windows.Forms.Button
		Me.Lst_Rate = New System.Windows.Forms.ListBox
		Me.Txt_City = New System.Windows.Forms.TextBox
		Me.Txt_Diagonosis = New System.Windows.Forms.TextBox
		Me.Txt_Diagonosis_Y = New System.Windows.Forms.TextBox
		Me.Cbo_Diagonosis = New System.Windows.Forms.ComboBox
		Me.Txt_Diagonosis_M = New System.Windows.Forms.TextBox
		Me.Cmd_End = New System.Windows.Forms.Button
		Me.Cmd_Del = New System.Windows.Forms.Button
		Me.Txt_BD = New System.Windows.Forms.TextBox
		Me.Txt_Treatment = New System.Windows.Forms.TextBox
		Me.Txt_Rate = New System.Windows.Forms.TextBox
		Me.Txt_Hospitalization = New System.Windows.Forms.TextBox
		Me.Txt_Insurance = New System.Windows.Forms.TextBox
		Me.Txt_BD_Y = New System.Windows.Forms.TextBox
		Me.Txt_Name = New System.Windows.Forms.TextBox
		Me.Txt_BD_D = New System.Windows.Forms.TextBox
		Me.Cbo_BD = New System.Windows.Forms.ComboBox
		Me.Txt_Request = New System.Windows.Forms.TextBox
		Me.Txt_BD_M = New System.Windows.Forms.TextBox
		Me.Txt_Total = New System.Windows.Forms.TextBox
		Me.Txt_Recipient = New System.Windows.Forms.TextBox
		Me.Txt_InsuranceNo = New System.Windows.Forms.TextBox
		Me.Txt_Payment = New System.Windows.Forms.TextBox
		Me.Cbo_Insurance = New System.Windows.Forms.ComboBox
		Me.Cmd_Reg = New System.Windows.Forms.Button
		Me.Cbo_Hospitalization = New System.Windows.Forms.ComboBox
		Me.Cmd_Can = New System.Windows.Forms.Button
		Me.Lbl_PublicPay2 = New System.Windows.Forms.Label
		Me.Lbl_PublicPay1 = New System.Windows.Forms.Label
		Me.Lbl_EditMode = New System.Windows.Forms.Label
		Me.Lbl_DataAri = New System.Windows.Forms.Label
		Me.Lbl_RateName = New System.Windows.Forms.Label
		Me._Lbl_BD_5 = New System.Windows.Forms.Label
		Me._Lbl_BD_6 = New System.Windows.Forms.Label
		Me.Lbl_TreatmentName = New System.Windows.Forms.Label
		Me.Lbl_CityName = New System.Windows.Forms.Label
		Me.Lbl_Tel = New System.Windows.Forms.Label
		Me.Lbl_Years = New System.Windows.Forms.Label
		Me.Lbl_Name = New System.Windows.Forms.Label
		Me.Lbl_Treatment = New System.Windows.Forms.Label
		Me._Lbl_BD_3 = New System.Windows.Forms.Label
		Me._Lbl_BD_2 = New System.Windows.Forms.Label
		Me._Lbl_BD_1 = New System.Windows.Forms.Label
		Me.Lbl_Demand = New System.Windows.Forms.Label
		Me._Lbl_BD_0 = New System.Windows.Forms.Label
		Me.Lbl_City = New System.Windows.Forms.Label
		Me.Lbl_No = New System.Windows.Forms.Label
		Me._Lbl_Open_4 = New System.Windows.Forms.Label
		Me.Lbl_Pay = New System.Windows.Forms.Label
		Me.Lbl_Mark = New System.Windows.Forms.Label
		Me.Lbl_Hospitalization = New System.Windows.Forms.Label
		Me.Lbl_Rate = New System.Windows.Forms.Label
		Me.Lbl_BD = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lbl_Open = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		CType(Me.Lbl_BD, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lbl_Open, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Lst_Treatment
		'
		Me.Lst_Treatment.BackColor = System.Drawing.SystemColors.Window
		Me.Lst_Treatment.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lst_Treatment.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Lst_Treatment.ItemHeight = 12
		Me.Lst_Treatment.Location = New System.Drawing.Point(560, 234)
		Me.Lst_Treatment.Name = "Lst_Treatment"
		Me.Lst_Treatment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lst_Treatment.Size = New System.Drawing.Size(161, 136)
		Me.Lst_Treatment.TabIndex = 20
		Me.Lst_Treatment.TabStop = False
		Me.Lst_Treatment.Visible = False
		'
		'Txt_PublicPay2
		'
		Me.Txt_PublicPay2.AcceptsReturn = True
		Me.Txt_PublicPay2.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_PublicPay2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_PublicPay2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_PublicPay2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_PublicPay2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_PublicPay2.Location = New System.Drawing.Point(559, 272)
		Me.Txt_PublicPay2.MaxLength = 2
		Me.Txt_PublicPay2.Name = "Txt_PublicPay2"
		Me.Txt_PublicPay2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_PublicPay2.Size = New System.Drawing.Size(33, 20)
		Me.Txt_PublicPay2.TabIndex = 22
		'
		'Txt_PublicPay1
		'
		Me.Txt_PublicPay1.AcceptsReturn = True
		Me.Txt_PublicPay1.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_PublicPay1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_PublicPay1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_PublicPay1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_PublicPay1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_PublicPay1.Location = New System.Drawing.Point(560, 242)
		Me.Txt_PublicPay1.MaxLength = 2
		Me.Txt_PublicPay1.Name = "Txt_PublicPay1"
		Me.Txt_PublicPay1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_PublicPay1.Size = New System.Drawing.Size(33, 20)
		Me.Txt_PublicPay1.TabIndex = 21
		'
		'Lst_City
		'
		Me.Lst_City.BackColor = System.Drawing.SystemColors.Window
		Me.Lst_City.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lst_City.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Lst_City.ItemHeight = 12
		Me.Lst_City.Location = New System.Drawing.Point(184, 82)
		Me.Lst_City.Name = "Lst_City"
		Me.Lst_City.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lst_City.Size = New System.Drawing.Size(129, 136)
		Me.Lst_City.TabIndex = 1
		Me.Lst_City.TabStop = False
		Me.Lst_City.Visible = False
		'
		'Txt_Eda
		'
		Me.Txt_Eda.AcceptsReturn = True
		Me.Txt_Eda.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Txt_Eda.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Eda.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Eda.Location = New System.Drawing.Point(256, 296)
		Me.Txt_Eda.MaxLength = 0
		Me.Txt_Eda.Name = "Txt_Eda"
		Me.Txt_Eda.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Eda.Size = New System.Drawing.Size(49, 19)
		Me.Txt_Eda.TabIndex = 53
		Me.Txt_Eda.Visible = False
		'
		'Cmd_Link
		'
		Me.Cmd_Link.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Link.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Link.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Link.Location = New System.Drawing.Point(352, 136)
		Me.Cmd_Link.Name = "Cmd_Link"
		Me.Cmd_Link.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Link.Size = New System.Drawing.Size(41, 21)
		Me.Cmd_Link.TabIndex = 6
		Me.Cmd_Link.Text = "参照"
		Me.Cmd_Link.UseVisualStyleBackColor = False
		'
		'Lst_Rate
		'
		Me.Lst_Rate.BackColor = System.Drawing.SystemColors.Window
		Me.Lst_Rate.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lst_Rate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Lst_Rate.ItemHeight = 12
		Me.Lst_Rate.Location = New System.Drawing.Point(560, 119)
		Me.Lst_Rate.Name = "Lst_Rate"
		Me.Lst_Rate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lst_Rate.Size = New System.Drawing.Size(89, 40)
		Me.Lst_Rate.TabIndex = 16
		Me.Lst_Rate.TabStop = False
		Me.Lst_Rate.Visible = False
		'
		'Txt_City
		'
		Me.Txt_City.AcceptsReturn = True
		Me.Txt_City.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_City.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_City.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_City.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_City.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_City.Location = New System.Drawing.Point(184, 59)
		Me.Txt_City.MaxLength = 5
		Me.Txt_City.Name = "Txt_City"
		Me.Txt_City.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_City.Size = New System.Drawing.Size(33, 20)
		Me.Txt_City.TabIndex = 0
		'
		'Txt_Diagonosis
		'
		Me.Txt_Diagonosis.AcceptsReturn = True
		Me.Txt_Diagonosis.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Diagonosis.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Diagonosis.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Diagonosis.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Diagonosis.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.Txt_Diagonosis.Location = New System.Drawing.Point(360, 135)
		Me.Txt_Diagonosis.MaxLength = 20
		Me.Txt_Diagonosis.Name = "Txt_Diagonosis"
		Me.Txt_Diagonosis.ReadOnly = True
		Me.Txt_Diagonosis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Diagonosis.Size = New System.Drawing.Size(33, 20)
		Me.Txt_Diagonosis.TabIndex = 49
		Me.Txt_Diagonosis.TabStop = False
		Me.Txt_Diagonosis.Visible = False
		'
		'Txt_Diagonosis_Y
		'
		Me.Txt_Diagonosis_Y.AcceptsReturn = True
		Me.Txt_Diagonosis_Y.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Diagonosis_Y.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Diagonosis_Y.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Diagonosis_Y.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Diagonosis_Y.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_Diagonosis_Y.Location = New System.Drawing.Point(264, 135)
		Me.Txt_Diagonosis_Y.MaxLength = 5
		Me.Txt_Diagonosis_Y.Name = "Txt_Diagonosis_Y"
		Me.Txt_Diagonosis_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Diagonosis_Y.Size = New System.Drawing.Size(21, 20)
		Me.Txt_Diagonosis_Y.TabIndex = 4
		Me.Txt_Diagonosis_Y.Text = "99"
		'
		'Cbo_Diagonosis
		'
		Me.Cbo_Diagonosis.BackColor = System.Drawing.SystemColors.Window
		Me.Cbo_Diagonosis.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cbo_Diagonosis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cbo_Diagonosis.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cbo_Diagonosis.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Cbo_Diagonosis.Location = New System.Drawing.Point(184, 135)
		Me.Cbo_Diagonosis.Name = "Cbo_Diagonosis"
		Me.Cbo_Diagonosis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cbo_Diagonosis.Size = New System.Drawing.Size(81, 21)
		Me.Cbo_Diagonosis.TabIndex = 3
		'
		'Txt_Diagonosis_M
		'
		Me.Txt_Diagonosis_M.AcceptsReturn = True
		Me.Txt_Diagonosis_M.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Diagonosis_M.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Diagonosis_M.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Diagonosis_M.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Diagonosis_M.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_Diagonosis_M.Location = New System.Drawing.Point(309, 135)
		Me.Txt_Diagonosis_M.MaxLength = 5
		Me.Txt_Diagonosis_M.Name = "Txt_Diagonosis_M"
		Me.Txt_Diagonosis_M.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Diagonosis_M.Size = New System.Drawing.Size(21, 20)
		Me.Txt_Diagonosis_M.TabIndex = 5
		Me.Txt_Diagonosis_M.Text = "99"
		'
		'Cmd_End
		'
		Me.Cmd_End.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_End.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_End.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_End.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_End.Location = New System.Drawing.Point(656, 315)
		Me.Cmd_End.Name = "Cmd_End"
		Me.Cmd_End.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_End.Size = New System.Drawing.Size(73, 33)
		Me.Cmd_End.TabIndex = 25
		Me.Cmd_End.Text = "終了"
		Me.Cmd_End.UseVisualStyleBackColor = False
		'
		'Cmd_Del
		'
		Me.Cmd_Del.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Del.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Del.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Del.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Del.Location = New System.Drawing.Point(40, 315)
		Me.Cmd_Del.Name = "Cmd_Del"
		Me.Cmd_Del.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Del.Size = New System.Drawing.Size(73, 33)
		Me.Cmd_Del.TabIndex = 26
		Me.Cmd_Del.TabStop = False
		Me.Cmd_Del.Text = "削除"
		Me.Cmd_Del.UseVisualStyleBackColor = False
		'
		'Txt_BD
		'
		Me.Txt_BD.AcceptsReturn = True
		Me.Txt_BD.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_BD.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_BD.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_BD.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_BD.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.Txt_BD.Location = New System.Drawing.Point(400, 211)
		Me.Txt_BD.MaxLength = 20
		Me.Txt_BD.Name = "Txt_BD"
		Me.Txt_BD.ReadOnly = True
		Me.Txt_BD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_BD.Size = New System.Drawing.Size(33, 20)
		Me.Txt_BD.TabIndex = 48
		Me.Txt_BD.TabStop = False
		Me.Txt_BD.Visible = False
		'
		'Txt_Treatment
		'
		Me.Txt_Treatment.AcceptsReturn = True
		Me.Txt_Treatment.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Treatment.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Treatment.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Treatment.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Treatment.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_Treatment.Location = New System.Drawing.Point(560, 211)
		Me.Txt_Treatment.MaxLength = 2
		Me.Txt_Treatment.Name = "Txt_Treatment"
		Me.Txt_Treatment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Treatment.Size = New System.Drawing.Size(33, 20)
		Me.Txt_Treatment.TabIndex = 19
		'
		'Txt_Rate
		'
		Me.Txt_Rate.AcceptsReturn = True
		Me.Txt_Rate.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Rate.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Rate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Rate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Rate.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_Rate.Location = New System.Drawing.Point(560, 97)
		Me.Txt_Rate.MaxLength = 20
		Me.Txt_Rate.Name = "Txt_Rate"
		Me.Txt_Rate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Rate.Size = New System.Drawing.Size(25, 20)
		Me.Txt_Rate.TabIndex = 15
		'
		'Txt_Hospitalization
		'
		Me.Txt_Hospitalization.AcceptsReturn = True
		Me.Txt_Hospitalization.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Hospitalization.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Hospitalization.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Hospitalization.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Hospitalization.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.Txt_Hospitalization.Location = New System.Drawing.Point(656, 59)
		Me.Txt_Hospitalization.MaxLength = 20
		Me.Txt_Hospitalization.Name = "Txt_Hospitalization"
		Me.Txt_Hospitalization.ReadOnly = True
		Me.Txt_Hospitalization.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Hospitalization.Size = New System.Drawing.Size(33, 20)
		Me.Txt_Hospitalization.TabIndex = 47
		Me.Txt_Hospitalization.TabStop = False
		Me.Txt_Hospitalization.Visible = False
		'
		'Txt_Insurance
		'
		Me.Txt_Insurance.AcceptsReturn = True
		Me.Txt_Insurance.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Insurance.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Insurance.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Insurance.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Insurance.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.Txt_Insurance.Location = New System.Drawing.Point(280, 249)
		Me.Txt_Insurance.MaxLength = 20
		Me.Txt_Insurance.Name = "Txt_Insurance"
		Me.Txt_Insurance.ReadOnly = True
		Me.Txt_Insurance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Insurance.Size = New System.Drawing.Size(33, 20)
		Me.Txt_Insurance.TabIndex = 46
		Me.Txt_Insurance.TabStop = False
		Me.Txt_Insurance.Visible = False
		'
		'Txt_BD_Y
		'
		Me.Txt_BD_Y.AcceptsReturn = True
		Me.Txt_BD_Y.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_BD_Y.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_BD_Y.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_BD_Y.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_BD_Y.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_BD_Y.Location = New System.Drawing.Point(264, 211)
		Me.Txt_BD_Y.MaxLength = 5
		Me.Txt_BD_Y.Name = "Txt_BD_Y"
		Me.Txt_BD_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_BD_Y.Size = New System.Drawing.Size(21, 20)
		Me.Txt_BD_Y.TabIndex = 9
		Me.Txt_BD_Y.Text = "99"
		'
		'Txt_Name
		'
		Me.Txt_Name.AcceptsReturn = True
		Me.Txt_Name.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Name.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Name.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Name.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Name.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.Txt_Name.Location = New System.Drawing.Point(184, 173)
		Me.Txt_Name.MaxLength = 15
		Me.Txt_Name.Name = "Txt_Name"
		Me.Txt_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Name.Size = New System.Drawing.Size(225, 20)
		Me.Txt_Name.TabIndex = 7
		Me.Txt_Name.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
		'
		'Txt_BD_D
		'
		Me.Txt_BD_D.AcceptsReturn = True
		Me.Txt_BD_D.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_BD_D.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_BD_D.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_BD_D.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_BD_D.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_BD_D.Location = New System.Drawing.Point(355, 211)
		Me.Txt_BD_D.MaxLength = 5
		Me.Txt_BD_D.Name = "Txt_BD_D"
		Me.Txt_BD_D.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_BD_D.Size = New System.Drawing.Size(21, 20)
		Me.Txt_BD_D.TabIndex = 11
		Me.Txt_BD_D.Text = "99"
		'
		'Cbo_BD
		'
		Me.Cbo_BD.BackColor = System.Drawing.SystemColors.Window
		Me.Cbo_BD.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cbo_BD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cbo_BD.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cbo_BD.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Cbo_BD.Location = New System.Drawing.Point(184, 211)
		Me.Cbo_BD.Name = "Cbo_BD"
		Me.Cbo_BD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cbo_BD.Size = New System.Drawing.Size(81, 21)
		Me.Cbo_BD.TabIndex = 8
		'
		'Txt_Request
		'
		Me.Txt_Request.AcceptsReturn = True
		Me.Txt_Request.BackColor = System.Drawing.SystemColors.Control
		Me.Txt_Request.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Request.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Request.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Request.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.Txt_Request.Location = New System.Drawing.Point(184, 21)
		Me.Txt_Request.MaxLength = 20
		Me.Txt_Request.Name = "Txt_Request"
		Me.Txt_Request.ReadOnly = True
		Me.Txt_Request.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Request.Size = New System.Drawing.Size(97, 20)
		Me.Txt_Request.TabIndex = 27
		Me.Txt_Request.TabStop = False
		Me.Txt_Request.Text = "平成99年99月"
		'
		'Txt_BD_M
		'
		Me.Txt_BD_M.AcceptsReturn = True
		Me.Txt_BD_M.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_BD_M.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_BD_M.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_BD_M.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_BD_M.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_BD_M.Location = New System.Drawing.Point(309, 211)
		Me.Txt_BD_M.MaxLength = 5
		Me.Txt_BD_M.Name = "Txt_BD_M"
		Me.Txt_BD_M.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_BD_M.Size = New System.Drawing.Size(21, 20)
		Me.Txt_BD_M.TabIndex = 10
		Me.Txt_BD_M.Text = "99"
		'
		'Txt_Total
		'
		Me.Txt_Total.AcceptsReturn = True
		Me.Txt_Total.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Total.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Total.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Total.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Total.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_Total.Location = New System.Drawing.Point(559, 135)
		Me.Txt_Total.MaxLength = 13
		Me.Txt_Total.Name = "Txt_Total"
		Me.Txt_Total.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Total.Size = New System.Drawing.Size(105, 20)
		Me.Txt_Total.TabIndex = 17
		Me.Txt_Total.Text = "9,999,999,999"
		Me.Txt_Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Txt_Recipient
		'
		Me.Txt_Recipient.AcceptsReturn = True
		Me.Txt_Recipient.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Recipient.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Recipient.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Recipient.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Recipient.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_Recipient.Location = New System.Drawing.Point(184, 97)
		Me.Txt_Recipient.MaxLength = 13
		Me.Txt_Recipient.Name = "Txt_Recipient"
		Me.Txt_Recipient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Recipient.Size = New System.Drawing.Size(73, 20)
		Me.Txt_Recipient.TabIndex = 2
		Me.Txt_Recipient.Text = "999999999"
		'
		'Txt_InsuranceNo
		'
		Me.Txt_InsuranceNo.AcceptsReturn = True
		Me.Txt_InsuranceNo.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_InsuranceNo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_InsuranceNo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_InsuranceNo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_InsuranceNo.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_InsuranceNo.Location = New System.Drawing.Point(560, 21)
		Me.Txt_InsuranceNo.MaxLength = 15
		Me.Txt_InsuranceNo.Name = "Txt_InsuranceNo"
		Me.Txt_InsuranceNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_InsuranceNo.Size = New System.Drawing.Size(65, 20)
		Me.Txt_InsuranceNo.TabIndex = 13
		Me.Txt_InsuranceNo.Text = "99999999"
		'
		'Txt_Payment
		'
		Me.Txt_Payment.AcceptsReturn = True
		Me.Txt_Payment.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Payment.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Payment.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Txt_Payment.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Payment.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_Payment.Location = New System.Drawing.Point(559, 173)
		Me.Txt_Payment.MaxLength = 13
		Me.Txt_Payment.Name = "Txt_Payment"
		Me.Txt_Payment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Payment.Size = New System.Drawing.Size(105, 20)
		Me.Txt_Payment.TabIndex = 18
		Me.Txt_Payment.Text = "9,999,999,999"
		Me.Txt_Payment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Cbo_Insurance
		'
		Me.Cbo_Insurance.BackColor = System.Drawing.SystemColors.Window
		Me.Cbo_Insurance.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cbo_Insurance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cbo_Insurance.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cbo_Insurance.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Cbo_Insurance.Location = New System.Drawing.Point(184, 249)
		Me.Cbo_Insurance.Name = "Cbo_Insurance"
		Me.Cbo_Insurance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cbo_Insurance.Size = New System.Drawing.Size(89, 21)
		Me.Cbo_Insurance.TabIndex = 12
		'
		'Cmd_Reg
		'
		Me.Cmd_Reg.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Reg.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Reg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Reg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Reg.Location = New System.Drawing.Point(464, 315)
		Me.Cmd_Reg.Name = "Cmd_Reg"
		Me.Cmd_Reg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Reg.Size = New System.Drawing.Size(73, 33)
		Me.Cmd_Reg.TabIndex = 23
		Me.Cmd_Reg.Text = "登録"
		Me.Cmd_Reg.UseVisualStyleBackColor = False
		'
		'Cbo_Hospitalization
		'
		Me.Cbo_Hospitalization.BackColor = System.Drawing.SystemColors.Window
		Me.Cbo_Hospitalization.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cbo_Hospitalization.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cbo_Hospitalization.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cbo_Hospitalization.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Cbo_Hospitalization.Location = New System.Drawing.Point(560, 59)
		Me.Cbo_Hospitalization.Name = "Cbo_Hospitalization"
		Me.Cbo_Hospitalization.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cbo_Hospitalization.Size = New System.Drawing.Size(89, 21)
		Me.Cbo_Hospitalization.TabIndex = 14
		'
		'Cmd_Can
		'
		Me.Cmd_Can.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Can.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Can.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Can.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Can.Location = New System.Drawing.Point(560, 315)
		Me.Cmd_Can.Name = "Cmd_Can"
		Me.Cmd_Can.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Can.Size = New System.Drawing.Size(73, 33)
		Me.Cmd_Can.TabIndex = 24
		Me.Cmd_Can.Text = "ｷｬﾝｾﾙ"
		Me.Cmd_Can.UseVisualStyleBackColor = False
		'
		'Lbl_PublicPay2
		'
		Me.Lbl_PublicPay2.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_PublicPay2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_PublicPay2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_PublicPay2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_PublicPay2.Location = New System.Drawing.Point(416, 276)
		Me.Lbl_PublicPay2.Name = "Lbl_PublicPay2"
		Me.Lbl_PublicPay2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_PublicPay2.Size = New System.Drawing.Size(137, 17)
		Me.Lbl_PublicPay2.TabIndex = 57
		Me.Lbl_PublicPay2.Text = "公費2"
		Me.Lbl_PublicPay2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_PublicPay1
		'
		Me.Lbl_PublicPay1.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_PublicPay1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_PublicPay1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_PublicPay1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_PublicPay1.Location = New System.Drawing.Point(416, 246)
		Me.Lbl_PublicPay1.Name = "Lbl_PublicPay1"
		Me.Lbl_PublicPay1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_PublicPay1.Size = New System.Drawing.Size(137, 17)
		Me.Lbl_PublicPay1.TabIndex = 56
		Me.Lbl_PublicPay1.Text = "公費1"
		Me.Lbl_PublicPay1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_EditMode
		'
		Me.Lbl_EditMode.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_EditMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Lbl_EditMode.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_EditMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_EditMode.ForeColor = System.Drawing.Color.Red
		Me.Lbl_EditMode.Location = New System.Drawing.Point(688, 8)
		Me.Lbl_EditMode.Name = "Lbl_EditMode"
		Me.Lbl_EditMode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_EditMode.Size = New System.Drawing.Size(33, 17)
		Me.Lbl_EditMode.TabIndex = 55
		Me.Lbl_EditMode.Text = "追加"
		Me.Lbl_EditMode.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Lbl_EditMode.Visible = False
		'
		'Lbl_DataAri
		'
		Me.Lbl_DataAri.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_DataAri.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_DataAri.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_DataAri.ForeColor = System.Drawing.Color.Red
		Me.Lbl_DataAri.Location = New System.Drawing.Point(400, 139)
		Me.Lbl_DataAri.Name = "Lbl_DataAri"
		Me.Lbl_DataAri.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_DataAri.Size = New System.Drawing.Size(105, 17)
		Me.Lbl_DataAri.TabIndex = 54
		Me.Lbl_DataAri.Text = "参照データあり"
		Me.Lbl_DataAri.Visible = False
		'
		'Lbl_RateName
		'
		Me.Lbl_RateName.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_RateName.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_RateName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_RateName.Location = New System.Drawing.Point(588, 101)
		Me.Lbl_RateName.Name = "Lbl_RateName"
		Me.Lbl_RateName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_RateName.Size = New System.Drawing.Size(121, 17)
		Me.Lbl_RateName.TabIndex = 52
		'
		'_Lbl_BD_5
		'
		Me._Lbl_BD_5.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_BD_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_BD_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lbl_BD_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_BD.SetIndex(Me._Lbl_BD_5, CType(5, Short))
		Me._Lbl_BD_5.Location = New System.Drawing.Point(280, 139)
		Me._Lbl_BD_5.Name = "_Lbl_BD_5"
		Me._Lbl_BD_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_BD_5.Size = New System.Drawing.Size(23, 17)
		Me._Lbl_BD_5.TabIndex = 43
		Me._Lbl_BD_5.Text = "年"
		Me._Lbl_BD_5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_BD_6
		'
		Me._Lbl_BD_6.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_BD_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_BD_6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lbl_BD_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_BD.SetIndex(Me._Lbl_BD_6, CType(6, Short))
		Me._Lbl_BD_6.Location = New System.Drawing.Point(325, 139)
		Me._Lbl_BD_6.Name = "_Lbl_BD_6"
		Me._Lbl_BD_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_BD_6.Size = New System.Drawing.Size(23, 17)
		Me._Lbl_BD_6.TabIndex = 42
		Me._Lbl_BD_6.Text = "月"
		Me._Lbl_BD_6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_TreatmentName
		'
		Me.Lbl_TreatmentName.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_TreatmentName.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_TreatmentName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_TreatmentName.Location = New System.Drawing.Point(596, 215)
		Me.Lbl_TreatmentName.Name = "Lbl_TreatmentName"
		Me.Lbl_TreatmentName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_TreatmentName.Size = New System.Drawing.Size(121, 17)
		Me.Lbl_TreatmentName.TabIndex = 51
		'
		'Lbl_CityName
		'
		Me.Lbl_CityName.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_CityName.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_CityName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_CityName.Location = New System.Drawing.Point(220, 62)
		Me.Lbl_CityName.Name = "Lbl_CityName"
		Me.Lbl_CityName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_CityName.Size = New System.Drawing.Size(121, 17)
		Me.Lbl_CityName.TabIndex = 50
		'
		'Lbl_Tel
		'
		Me.Lbl_Tel.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Tel.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Tel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Tel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Tel.Location = New System.Drawing.Point(416, 25)
		Me.Lbl_Tel.Name = "Lbl_Tel"
		Me.Lbl_Tel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Tel.Size = New System.Drawing.Size(137, 17)
		Me.Lbl_Tel.TabIndex = 45
		Me.Lbl_Tel.Text = "保険者番号"
		Me.Lbl_Tel.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_Years
		'
		Me.Lbl_Years.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Years.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Years.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Years.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Years.Location = New System.Drawing.Point(16, 139)
		Me.Lbl_Years.Name = "Lbl_Years"
		Me.Lbl_Years.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Years.Size = New System.Drawing.Size(161, 17)
		Me.Lbl_Years.TabIndex = 44
		Me.Lbl_Years.Text = "実診療年月"
		Me.Lbl_Years.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_Name
		'
		Me.Lbl_Name.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Name.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Name.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Name.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Name.Location = New System.Drawing.Point(16, 177)
		Me.Lbl_Name.Name = "Lbl_Name"
		Me.Lbl_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Name.Size = New System.Drawing.Size(161, 17)
		Me.Lbl_Name.TabIndex = 41
		Me.Lbl_Name.Text = "氏　名"
		Me.Lbl_Name.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_Treatment
		'
		Me.Lbl_Treatment.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Treatment.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Treatment.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Treatment.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Treatment.Location = New System.Drawing.Point(416, 215)
		Me.Lbl_Treatment.Name = "Lbl_Treatment"
		Me.Lbl_Treatment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Treatment.Size = New System.Drawing.Size(137, 17)
		Me.Lbl_Treatment.TabIndex = 40
		Me.Lbl_Treatment.Text = "診療科"
		Me.Lbl_Treatment.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_BD_3
		'
		Me._Lbl_BD_3.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_BD_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_BD_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lbl_BD_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_BD.SetIndex(Me._Lbl_BD_3, CType(3, Short))
		Me._Lbl_BD_3.Location = New System.Drawing.Point(373, 215)
		Me._Lbl_BD_3.Name = "_Lbl_BD_3"
		Me._Lbl_BD_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_BD_3.Size = New System.Drawing.Size(23, 17)
		Me._Lbl_BD_3.TabIndex = 39
		Me._Lbl_BD_3.Text = "日"
		Me._Lbl_BD_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_BD_2
		'
		Me._Lbl_BD_2.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_BD_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_BD_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lbl_BD_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_BD.SetIndex(Me._Lbl_BD_2, CType(2, Short))
		Me._Lbl_BD_2.Location = New System.Drawing.Point(325, 215)
		Me._Lbl_BD_2.Name = "_Lbl_BD_2"
		Me._Lbl_BD_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_BD_2.Size = New System.Drawing.Size(23, 17)
		Me._Lbl_BD_2.TabIndex = 38
		Me._Lbl_BD_2.Text = "月"
		Me._Lbl_BD_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_BD_1
		'
		Me._Lbl_BD_1.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_BD_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_BD_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lbl_BD_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_BD.SetIndex(Me._Lbl_BD_1, CType(1, Short))
		Me._Lbl_BD_1.Location = New System.Drawing.Point(280, 215)
		Me._Lbl_BD_1.Name = "_Lbl_BD_1"
		Me._Lbl_BD_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_BD_1.Size = New System.Drawing.Size(23, 17)
		Me._Lbl_BD_1.TabIndex = 37
		Me._Lbl_BD_1.Text = "年"
		Me._Lbl_BD_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_Demand
		'
		Me.Lbl_Demand.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Demand.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Demand.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Demand.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Demand.Location = New System.Drawing.Point(16, 25)
		Me.Lbl_Demand.Name = "Lbl_Demand"
		Me.Lbl_Demand.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Demand.Size = New System.Drawing.Size(161, 15)
		Me.Lbl_Demand.TabIndex = 36
		Me.Lbl_Demand.Text = "請求月"
		Me.Lbl_Demand.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_BD_0
		'
		Me._Lbl_BD_0.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_BD_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_BD_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lbl_BD_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_BD.SetIndex(Me._Lbl_BD_0, CType(0, Short))
		Me._Lbl_BD_0.Location = New System.Drawing.Point(16, 215)
		Me._Lbl_BD_0.Name = "_Lbl_BD_0"
		Me._Lbl_BD_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_BD_0.Size = New System.Drawing.Size(161, 17)
		Me._Lbl_BD_0.TabIndex = 35
		Me._Lbl_BD_0.Text = "生年月日"
		Me._Lbl_BD_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_City
		'
		Me.Lbl_City.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_City.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_City.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_City.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_City.Location = New System.Drawing.Point(16, 62)
		Me.Lbl_City.Name = "Lbl_City"
		Me.Lbl_City.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_City.Size = New System.Drawing.Size(161, 17)
		Me.Lbl_City.TabIndex = 34
		Me.Lbl_City.Text = "市町村"
		Me.Lbl_City.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_No
		'
		Me.Lbl_No.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_No.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_No.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_No.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_No.Location = New System.Drawing.Point(0, 96)
		Me.Lbl_No.Name = "Lbl_No"
		Me.Lbl_No.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_No.Size = New System.Drawing.Size(177, 26)
		Me.Lbl_No.TabIndex = 33
		Me.Lbl_No.Text = "　　ひとり親家庭等医療費　　受給者番号"
		Me.Lbl_No.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_Open_4
		'
		Me._Lbl_Open_4.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_Open_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_Open_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lbl_Open_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Open.SetIndex(Me._Lbl_Open_4, CType(4, Short))
		Me._Lbl_Open_4.Location = New System.Drawing.Point(16, 253)
		Me._Lbl_Open_4.Name = "_Lbl_Open_4"
		Me._Lbl_Open_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Open_4.Size = New System.Drawing.Size(161, 17)
		Me._Lbl_Open_4.TabIndex = 32
		Me._Lbl_Open_4.Text = "保　険"
		Me._Lbl_Open_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_Pay
		'
		Me.Lbl_Pay.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Pay.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Pay.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Pay.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Pay.Location = New System.Drawing.Point(448, 177)
		Me.Lbl_Pay.Name = "Lbl_Pay"
		Me.Lbl_Pay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Pay.Size = New System.Drawing.Size(105, 17)
		Me.Lbl_Pay.TabIndex = 31
		Me.Lbl_Pay.Text = "自己負担支払額"
		Me.Lbl_Pay.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_Mark
		'
		Me.Lbl_Mark.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Mark.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Mark.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Mark.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Mark.Location = New System.Drawing.Point(488, 139)
		Me.Lbl_Mark.Name = "Lbl_Mark"
		Me.Lbl_Mark.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Mark.Size = New System.Drawing.Size(65, 17)
		Me.Lbl_Mark.TabIndex = 30
		Me.Lbl_Mark.Text = "合計点数"
		Me.Lbl_Mark.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_Hospitalization
		'
		Me.Lbl_Hospitalization.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Hospitalization.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Hospitalization.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Hospitalization.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Hospitalization.Location = New System.Drawing.Point(416, 62)
		Me.Lbl_Hospitalization.Name = "Lbl_Hospitalization"
		Me.Lbl_Hospitalization.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Hospitalization.Size = New System.Drawing.Size(137, 17)
		Me.Lbl_Hospitalization.TabIndex = 29
		Me.Lbl_Hospitalization.Text = "入　外"
		Me.Lbl_Hospitalization.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_Rate
		'
		Me.Lbl_Rate.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Rate.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Rate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Lbl_Rate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Rate.Location = New System.Drawing.Point(416, 101)
		Me.Lbl_Rate.Name = "Lbl_Rate"
		Me.Lbl_Rate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Rate.Size = New System.Drawing.Size(137, 17)
		Me.Lbl_Rate.TabIndex = 28
		Me.Lbl_Rate.Text = "割　合"
		Me.Lbl_Rate.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Frm_Entry
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(775, 382)
		Me.ControlBox = False
		Me.Controls.Add(Me.Lst_Treatment)
		Me.Controls.Add(Me.Txt_PublicPay2)
		Me.Controls.Add(Me.Txt_PublicPay1)
		Me.Controls.Add(Me.Lst_City)
		Me.Controls.Add(Me.Txt_Eda)
		Me.Controls.Add(Me.Cmd_Link)
		Me.Controls.Add(Me.Lst_Rate)
		Me.Controls.Add(Me.Txt_City)
		Me.Controls.Add(Me.Txt_Diagonosis)
		Me.Controls.Add(Me.Txt_Diagonosis_Y)
		Me.Controls.Add(Me.Cbo_Diagonosis)
		Me.Controls.Add(Me.Txt_Diagonosis_M)
		Me.Controls.Add(Me.Cmd_End)
		Me.Controls.Add(Me.Cmd_Del)
		Me.Controls.Add(Me.Txt_BD)
		Me.Controls.Add(Me.Txt_Treatment)
		Me.Controls.Add(Me.Txt_Rate)
		Me.Controls.Add(Me.Txt_Hospitalization)
		Me.Controls.Add(Me.Txt_Insurance)
		Me.Controls.Add(Me.Txt_BD_Y)
		Me.Controls.Add(Me.Txt_Name)
		Me.Controls.Add(Me.Txt_BD_D)
		Me.Controls.Add(Me.Cbo_BD)
		Me.Controls.Add(Me.Txt_Request)
		Me.Controls.Add(Me.Txt_BD_M)
		Me.Controls.Add(Me.Txt_Total)
		Me.Controls.Add(Me.Txt_Recipient)
		Me.Controls.Add(Me.Txt_InsuranceNo)
		Me.Controls.Add(Me.Txt_Payment)
		Me.Controls.Add(Me.Cbo_Insurance)
		Me.Controls.Add(Me.Cmd_Reg)
		Me.Controls.Add(Me.Cbo_Hospitalization)
		Me.Controls.Add(Me.Cmd_Can)
		Me.Controls.Add(Me.Lbl_PublicPay2)
		Me.Controls.Add(Me.Lbl_PublicPay1)
		Me.Controls.Add(Me.Lbl_EditMode)
		Me.Controls.Add(Me.Lbl_DataAri)
		Me.Controls.Add(Me.Lbl_RateName)
		Me.Controls.Add(Me._Lbl_BD_5)
		Me.Controls.Add(Me._Lbl_BD_6)
		Me.Controls.Add(Me.Lbl_TreatmentName)
		Me.Controls.Add(Me.Lbl_CityName)
		Me.Controls.Add(Me.Lbl_Tel)
		Me.Controls.Add(Me.Lbl_Years)
		Me.Controls.Add(Me.Lbl_Name)
		Me.Controls.Add(Me.Lbl_Treatment)
		Me.Controls.Add(Me._Lbl_BD_3)
		Me.Controls.Add(Me._Lbl_BD_2)
		Me.Controls.Add(Me._Lbl_BD_1)
		Me.Controls.Add(Me.Lbl_Demand)
		Me.Controls.Add(Me._Lbl_BD_0)
		Me.Controls.Add(Me.Lbl_City)
		Me.Controls.Add(Me.Lbl_No)
		Me.Controls.Add(Me._Lbl_Open_4)
		Me.Controls.Add(Me.Lbl_Pay)
		Me.Controls.Add(Me.Lbl_Mark)
		Me.Controls.Add(Me.Lbl_Hospitalization)
		Me.Controls.Add(Me.Lbl_Rate)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(10, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Frm_Entry"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "入力"
		CType(Me.Lbl_BD, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Lbl_Open, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
