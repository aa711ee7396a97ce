<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDataEntryForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MNU_DELETE = New System.Windows.Forms.ToolStripMenuItem()
        Me.TXT_SRC_FILENAME = New System.Windows.Forms.TextBox()
        Me.TXT_DST_FILENAME = New System.Windows.Forms.TextBox()
        Me.TXT_MACRO_FILENAME = New System.Windows.Forms.TextBox()
        Me.TXT_PASSWORD = New System.Windows.Forms.TextBox()
        Me.GRB_TYPE = New ColoredGroupBox1()
        Me.OPT_WORKBOOK = New System.Windows.Forms.RadioButton()
        Me.OPT_ADDIN = New System.Windows.Forms.RadioButton()
        Me.OPT_TEMPLATE = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GRB_OPTION = New ColoredGroupBox1()
        Me.CHK_READONLY = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TXT_PASSWORD2 = New System.Windows.Forms.TextBox()
        Me.CHK_PASSWORD = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_CANCEL = New System.Windows.Forms.Button()
        Me.LBL_UPDATE = New System.Windows.Forms.Label()
        Me.LBL_UPDATE2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GRB_MAKE_MODE = New ColoredGroupBox1()
        Me.OPT_MAKE_MODE3 = New System.Windows.Forms.RadioButton()
        Me.OPT_MAKE_MODE2 = New System.Windows.Forms.RadioButton()
        Me.OPT_MAKE_MODE1 = New System.Windows.Forms.RadioButton()
        Me.GRB_REFERENCE_STYLE = New ColoredGroupBox1()
        Me.OPT_REF_R1C1 = New System.Windows.Forms.RadioButton()
        Me.OPT_REF_A1 = New System.Windows.Forms.RadioButton()
        Me.OPT_REF_NON = New System.Windows.Forms.RadioButton()
        Me.MenuStrip1.SuspendLayout()
        Me.GRB_TYPE.SuspendLayout()
        Me.GRB_OPTION.SuspendLayout()
        Me.GRB_MAKE_MODE.SuspendLayout()
        Me.GRB_REFERENCE_STYLE.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_DELETE})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.MenuStrip1.ShowItemToolTips = True
        Me.MenuStrip1.Size = New System.Drawing.Size(541, 24)
        Me.MenuStrip1.TabIndex = 999
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MNU_DELETE
        '
        Me.MNU_DELETE.Name = "MNU_DELETE"
        Me.MNU_DELETE.Size = New System.Drawing.Size(43, 24)
        Me.MNU_DELETE.Text = "削除"
        Me.MNU_DELETE.ToolTipText = "[削除]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "現在表示中の登録内容を削除します。"
        '
        'TXT_SRC_FILENAME
        '
        Me.TXT_SRC_FILENAME.BackColor = System.Drawing.Color.LightYellow
        Me.TXT_SRC_FILENAME.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TXT_SRC_FILENAME.Location = New System.Drawing.Point(123, 31)
        Me.TXT_SRC_FILENAME.Name = "TXT_SRC_FILENAME"
        Me.TXT_SRC_FILENAME.ReadOnly = True
        Me.TXT_SRC_FILENAME.Size = New System.Drawing.Size(400, 20)
        Me.TXT_SRC_FILENAME.TabIndex = 0
        Me.TXT_SRC_FILENAME.TabStop = False
        '
        'TXT_DST_FILENAME
        '
        Me.TXT_DST_FILENAME.AllowDrop = True
        Me.TXT_DST_FILENAME.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TXT_DST_FILENAME.Location = New System.Drawing.Point(123, 94)
        Me.TXT_DST_FILENAME.Name = "TXT_DST_FILENAME"
        Me.TXT_DST_FILENAME.Size = New System.Drawing.Size(400, 20)
        Me.TXT_DST_FILENAME.TabIndex = 2
        '
        'TXT_MACRO_FILENAME
        '
        Me.TXT_MACRO_FILENAME.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TXT_MACRO_FILENAME.Location = New System.Drawing.Point(116, 85)
        Me.TXT_MACRO_FILENAME.Name = "TXT_MACRO_FILENAME"
        Me.TXT_MACRO_FILENAME.Size = New System.Drawing.Size(400, 20)
        Me.TXT_MACRO_FILENAME.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TXT_MACRO_FILENAME, "[初期化マクロブック]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォルダウィンドウからのドラッグ＆ドロップで" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録させることができます。")
        '
        'TXT_PASSWORD
        '
        Me.TXT_PASSWORD.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TXT_PASSWORD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TXT_PASSWORD.Location = New System.Drawing.Point(116, 16)
        Me.TXT_PASSWORD.MaxLength = 50
        Me.TXT_PASSWORD.Name = "TXT_PASSWORD"
        Me.TXT_PASSWORD.Size = New System.Drawing.Size(303, 20)
        Me.TXT_PASSWORD.TabIndex = 0
        '
        'GRB_TYPE
        '
        Me.GRB_TYPE.AddWidth = 2
        Me.GRB_TYPE.AdjustHeight = 10
        Me.GRB_TYPE.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_TYPE.Controls.Add(Me.OPT_WORKBOOK)
        Me.GRB_TYPE.Controls.Add(Me.OPT_ADDIN)
        Me.GRB_TYPE.Controls.Add(Me.OPT_TEMPLATE)
        Me.GRB_TYPE.ForeColor = System.Drawing.Color.Purple
        Me.GRB_TYPE.Location = New System.Drawing.Point(7, 53)
        Me.GRB_TYPE.Name = "GRB_TYPE"
        Me.GRB_TYPE.Size = New System.Drawing.Size(526, 35)
        Me.GRB_TYPE.TabIndex = 1
        Me.GRB_TYPE.TabStop = False
        Me.GRB_TYPE.Text = "処理タイプ"
        '
        'OPT_WORKBOOK
        '
        Me.OPT_WORKBOOK.AutoSize = True
        Me.OPT_WORKBOOK.ForeColor = System.Drawing.Color.Blue
        Me.OPT_WORKBOOK.Location = New System.Drawing.Point(350, 13)
        Me.OPT_WORKBOOK.Name = "OPT_WORKBOOK"
        Me.OPT_WORKBOOK.Size = New System.Drawing.Size(86, 16)
        Me.OPT_WORKBOOK.TabIndex = 2
        Me.OPT_WORKBOOK.TabStop = True
        Me.OPT_WORKBOOK.Text = "ワークブック"
        Me.OPT_WORKBOOK.UseVisualStyleBackColor = True
        '
        'OPT_ADDIN
        '
        Me.OPT_ADDIN.AutoSize = True
        Me.OPT_ADDIN.ForeColor = System.Drawing.Color.Blue
        Me.OPT_ADDIN.Location = New System.Drawing.Point(238, 13)
        Me.OPT_ADDIN.Name = "OPT_ADDIN"
        Me.OPT_ADDIN.Size = New System.Drawing.Size(62, 16)
        Me.OPT_ADDIN.TabIndex = 1
        Me.OPT_ADDIN.TabStop = True
        Me.OPT_ADDIN.Text = "アドイン"
        Me.OPT_ADDIN.UseVisualStyleBackColor = True
        '
        'OPT_TEMPLATE
        '
        Me.OPT_TEMPLATE.AutoSize = True
        Me.OPT_TEMPLATE.ForeColor = System.Drawing.Color.Blue
        Me.OPT_TEMPLATE.Location = New System.Drawing.Point(119, 13)
        Me.OPT_TEMPLATE.Name = "OPT_TEMPLATE"
        Me.OPT_TEMPLATE.Size = New System.Drawing.Size(85, 16)
        Me.OPT_TEMPLATE.TabIndex = 0
        Me.OPT_TEMPLATE.TabStop = True
        Me.OPT_TEMPLATE.Text = "テンプレート"
        Me.OPT_TEMPLATE.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(27, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 12)
        Me.Label1.TabIndex = 1003
        Me.Label1.Text = "作成元ファイル名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(27, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 12)
        Me.Label2.TabIndex = 1004
        Me.Label2.Text = "作成先ファイル名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GRB_OPTION
        '
        Me.GRB_OPTION.AddWidth = 2
        Me.GRB_OPTION.AdjustHeight = 10
        Me.GRB_OPTION.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_OPTION.Controls.Add(Me.CHK_READONLY)
        Me.GRB_OPTION.Controls.Add(Me.Label5)
        Me.GRB_OPTION.Controls.Add(Me.TXT_PASSWORD2)
        Me.GRB_OPTION.Controls.Add(Me.CHK_PASSWORD)
        Me.GRB_OPTION.Controls.Add(Me.Label4)
        Me.GRB_OPTION.Controls.Add(Me.Label3)
        Me.GRB_OPTION.Controls.Add(Me.TXT_PASSWORD)
        Me.GRB_OPTION.Controls.Add(Me.TXT_MACRO_FILENAME)
        Me.GRB_OPTION.ForeColor = System.Drawing.Color.Purple
        Me.GRB_OPTION.Location = New System.Drawing.Point(7, 117)
        Me.GRB_OPTION.Name = "GRB_OPTION"
        Me.GRB_OPTION.Size = New System.Drawing.Size(526, 111)
        Me.GRB_OPTION.TabIndex = 3
        Me.GRB_OPTION.TabStop = False
        Me.GRB_OPTION.Text = "オプション(任意)"
        '
        'CHK_READONLY
        '
        Me.CHK_READONLY.AutoSize = True
        Me.CHK_READONLY.ForeColor = System.Drawing.Color.Blue
        Me.CHK_READONLY.Location = New System.Drawing.Point(119, 64)
        Me.CHK_READONLY.Name = "CHK_READONLY"
        Me.CHK_READONLY.Size = New System.Drawing.Size(149, 16)
        Me.CHK_READONLY.TabIndex = 2
        Me.CHK_READONLY.Text = "読み取り専用を推奨する"
        Me.CHK_READONLY.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Green
        Me.Label5.Location = New System.Drawing.Point(9, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 12)
        Me.Label5.TabIndex = 1008
        Me.Label5.Text = "書き込みパスワード"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TXT_PASSWORD2
        '
        Me.TXT_PASSWORD2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TXT_PASSWORD2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TXT_PASSWORD2.Location = New System.Drawing.Point(116, 40)
        Me.TXT_PASSWORD2.MaxLength = 50
        Me.TXT_PASSWORD2.Name = "TXT_PASSWORD2"
        Me.TXT_PASSWORD2.Size = New System.Drawing.Size(303, 20)
        Me.TXT_PASSWORD2.TabIndex = 1
        '
        'CHK_PASSWORD
        '
        Me.CHK_PASSWORD.AutoSize = True
        Me.CHK_PASSWORD.ForeColor = System.Drawing.Color.Green
        Me.CHK_PASSWORD.Location = New System.Drawing.Point(424, 18)
        Me.CHK_PASSWORD.Name = "CHK_PASSWORD"
        Me.CHK_PASSWORD.Size = New System.Drawing.Size(87, 16)
        Me.CHK_PASSWORD.TabIndex = 4
        Me.CHK_PASSWORD.TabStop = False
        Me.CHK_PASSWORD.Text = "マスクしない"
        Me.CHK_PASSWORD.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Green
        Me.Label4.Location = New System.Drawing.Point(12, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 12)
        Me.Label4.TabIndex = 1006
        Me.Label4.Text = "初期化マクロブック"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Green
        Me.Label3.Location = New System.Drawing.Point(10, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 12)
        Me.Label3.TabIndex = 1005
        Me.Label3.Text = "読み取りパスワード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.Color.GhostWhite
        Me.BTN_OK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN_OK.ForeColor = System.Drawing.Color.Red
        Me.BTN_OK.Location = New System.Drawing.Point(381, 353)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(152, 29)
        Me.BTN_OK.TabIndex = 6
        Me.BTN_OK.Text = "登録"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_CANCEL.Location = New System.Drawing.Point(0, 0)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(0, 0)
        Me.BTN_CANCEL.TabIndex = 99
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel"
        Me.BTN_CANCEL.UseVisualStyleBackColor = True
        '
        'LBL_UPDATE
        '
        Me.LBL_UPDATE.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.LBL_UPDATE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_UPDATE.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL_UPDATE.ForeColor = System.Drawing.Color.Blue
        Me.LBL_UPDATE.Location = New System.Drawing.Point(123, 353)
        Me.LBL_UPDATE.Name = "LBL_UPDATE"
        Me.LBL_UPDATE.Size = New System.Drawing.Size(127, 20)
        Me.LBL_UPDATE.TabIndex = 1005
        Me.LBL_UPDATE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBL_UPDATE2
        '
        Me.LBL_UPDATE2.AutoSize = True
        Me.LBL_UPDATE2.ForeColor = System.Drawing.Color.Green
        Me.LBL_UPDATE2.Location = New System.Drawing.Point(92, 357)
        Me.LBL_UPDATE2.Name = "LBL_UPDATE2"
        Me.LBL_UPDATE2.Size = New System.Drawing.Size(29, 12)
        Me.LBL_UPDATE2.TabIndex = 1006
        Me.LBL_UPDATE2.Text = "更新"
        '
        'GRB_MAKE_MODE
        '
        Me.GRB_MAKE_MODE.AddWidth = 2
        Me.GRB_MAKE_MODE.AdjustHeight = 10
        Me.GRB_MAKE_MODE.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_MAKE_MODE.Controls.Add(Me.OPT_MAKE_MODE3)
        Me.GRB_MAKE_MODE.Controls.Add(Me.OPT_MAKE_MODE2)
        Me.GRB_MAKE_MODE.Controls.Add(Me.OPT_MAKE_MODE1)
        Me.GRB_MAKE_MODE.ForeColor = System.Drawing.Color.Purple
        Me.GRB_MAKE_MODE.Location = New System.Drawing.Point(7, 274)
        Me.GRB_MAKE_MODE.Name = "GRB_MAKE_MODE"
        Me.GRB_MAKE_MODE.Size = New System.Drawing.Size(526, 75)
        Me.GRB_MAKE_MODE.TabIndex = 5
        Me.GRB_MAKE_MODE.TabStop = False
        Me.GRB_MAKE_MODE.Text = "登録モード"
        '
        'OPT_MAKE_MODE3
        '
        Me.OPT_MAKE_MODE3.AutoSize = True
        Me.OPT_MAKE_MODE3.ForeColor = System.Drawing.Color.Blue
        Me.OPT_MAKE_MODE3.Location = New System.Drawing.Point(119, 53)
        Me.OPT_MAKE_MODE3.Name = "OPT_MAKE_MODE3"
        Me.OPT_MAKE_MODE3.Size = New System.Drawing.Size(375, 16)
        Me.OPT_MAKE_MODE3.TabIndex = 2
        Me.OPT_MAKE_MODE3.Text = "作成先ファイルの作成だけを行ない、パラメータの登録は行なわない。"
        Me.OPT_MAKE_MODE3.UseVisualStyleBackColor = True
        '
        'OPT_MAKE_MODE2
        '
        Me.OPT_MAKE_MODE2.AutoSize = True
        Me.OPT_MAKE_MODE2.ForeColor = System.Drawing.Color.Blue
        Me.OPT_MAKE_MODE2.Location = New System.Drawing.Point(119, 33)
        Me.OPT_MAKE_MODE2.Name = "OPT_MAKE_MODE2"
        Me.OPT_MAKE_MODE2.Size = New System.Drawing.Size(375, 16)
        Me.OPT_MAKE_MODE2.TabIndex = 1
        Me.OPT_MAKE_MODE2.Text = "パラメータの登録だけを行ない、作成先ファイルの作成は行なわない。"
        Me.OPT_MAKE_MODE2.UseVisualStyleBackColor = True
        '
        'OPT_MAKE_MODE1
        '
        Me.OPT_MAKE_MODE1.AutoSize = True
        Me.OPT_MAKE_MODE1.Checked = True
        Me.OPT_MAKE_MODE1.ForeColor = System.Drawing.Color.Blue
        Me.OPT_MAKE_MODE1.Location = New System.Drawing.Point(119, 13)
        Me.OPT_MAKE_MODE1.Name = "OPT_MAKE_MODE1"
        Me.OPT_MAKE_MODE1.Size = New System.Drawing.Size(282, 16)
        Me.OPT_MAKE_MODE1.TabIndex = 0
        Me.OPT_MAKE_MODE1.TabStop = True
        Me.OPT_MAKE_MODE1.Text = "パラメータの登録と作成先ファイルの作成を行なう。"
        Me.OPT_MAKE_MODE1.UseVisualStyleBackColor = True
        '
        'GRB_REFERENCE_STYLE
        '
        Me.GRB_REFERENCE_STYLE.AddWidth = 2
        Me.GRB_REFERENCE_STYLE.AdjustHeight = 10
        Me.GRB_REFERENCE_STYLE.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_R1C1)
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_A1)
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_NON)
        Me.GRB_REFERENCE_STYLE.ForeColor = System.Drawing.Color.Purple
        Me.GRB_REFERENCE_STYLE.Location = New System.Drawing.Point(7, 233)
        Me.GRB_REFERENCE_STYLE.Name = "GRB_REFERENCE_STYLE"
        Me.GRB_REFERENCE_STYLE.Size = New System.Drawing.Size(526, 35)
        Me.GRB_REFERENCE_STYLE.TabIndex = 4
        Me.GRB_REFERENCE_STYLE.TabStop = False
        Me.GRB_REFERENCE_STYLE.Text = "参照形式(Excel)"
        '
        'OPT_REF_R1C1
        '
        Me.OPT_REF_R1C1.AutoSize = True
        Me.OPT_REF_R1C1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_REF_R1C1.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_R1C1.Location = New System.Drawing.Point(350, 13)
        Me.OPT_REF_R1C1.Name = "OPT_REF_R1C1"
        Me.OPT_REF_R1C1.Size = New System.Drawing.Size(95, 16)
        Me.OPT_REF_R1C1.TabIndex = 2
        Me.OPT_REF_R1C1.TabStop = True
        Me.OPT_REF_R1C1.Text = "R1C1参照形式"
        Me.OPT_REF_R1C1.UseVisualStyleBackColor = True
        '
        'OPT_REF_A1
        '
        Me.OPT_REF_A1.AutoSize = True
        Me.OPT_REF_A1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_REF_A1.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_A1.Location = New System.Drawing.Point(238, 13)
        Me.OPT_REF_A1.Name = "OPT_REF_A1"
        Me.OPT_REF_A1.Size = New System.Drawing.Size(83, 16)
        Me.OPT_REF_A1.TabIndex = 1
        Me.OPT_REF_A1.TabStop = True
        Me.OPT_REF_A1.Text = "A1参照形式"
        Me.OPT_REF_A1.UseVisualStyleBackColor = True
        '
        'OPT_REF_NON
        '
        Me.OPT_REF_NON.AutoSize = True
        Me.OPT_REF_NON.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_NON.Location = New System.Drawing.Point(119, 13)
        Me.OPT_REF_NON.Name = "OPT_REF_NON"
        Me.OPT_REF_NON.Size = New System.Drawing.Size(78, 16)
        Me.OPT_REF_NON.TabIndex = 0
        Me.OPT_REF_NON.TabStop = True
        Me.OPT_REF_NON.Text = "変更しない"
        Me.OPT_REF_NON.UseVisualStyleBackColor = True
        '
        'dlgDataEntryForm
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelButton = Me.BTN_CANCEL
        Me.ClientSize = New System.Drawing.Size(541, 387)
        Me.Controls.Add(Me.GRB_REFERENCE_STYLE)
        Me.Controls.Add(Me.GRB_MAKE_MODE)
        Me.Controls.Add(Me.LBL_UPDATE2)
        Me.Controls.Add(Me.LBL_UPDATE)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.GRB_OPTION)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GRB_TYPE)
        Me.Controls.Add(Me.TXT_DST_FILENAME)
        Me.Controls.Add(Me.TXT_SRC_FILENAME)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDataEntryForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "パラメータの登録"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GRB_TYPE.ResumeLayout(False)
        Me.GRB_TYPE.PerformLayout()
        Me.GRB_OPTION.ResumeLayout(False)
        Me.GRB_OPTION.PerformLayout()
        Me.GRB_MAKE_MODE.ResumeLayout(False)
        Me.GRB_MAKE_MODE.PerformLayout()
        Me.GRB_REFERENCE_STYLE.ResumeLayout(False)
        Me.GRB_REFERENCE_STYLE.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MNU_DELETE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TXT_SRC_FILENAME As System.Windows.Forms.TextBox
    Friend WithEvents TXT_DST_FILENAME As System.Windows.Forms.TextBox
    Friend WithEvents TXT_MACRO_FILENAME As System.Windows.Forms.TextBox
    Friend WithEvents TXT_PASSWORD As System.Windows.Forms.TextBox
    Friend WithEvents GRB_TYPE As ColoredGroupBox1
    Friend WithEvents OPT_ADDIN As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_TEMPLATE As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GRB_OPTION As ColoredGroupBox1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents BTN_CANCEL As System.Windows.Forms.Button
    Friend WithEvents CHK_PASSWORD As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_UPDATE As System.Windows.Forms.Label
    Friend WithEvents LBL_UPDATE2 As System.Windows.Forms.Label
    Friend WithEvents OPT_WORKBOOK As System.Windows.Forms.RadioButton
    Friend WithEvents CHK_READONLY As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TXT_PASSWORD2 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GRB_MAKE_MODE As ColoredGroupBox1
    Friend WithEvents OPT_MAKE_MODE3 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_MAKE_MODE2 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_MAKE_MODE1 As System.Windows.Forms.RadioButton
    Friend WithEvents GRB_REFERENCE_STYLE As ColoredGroupBox1
    Friend WithEvents OPT_REF_R1C1 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_REF_A1 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_REF_NON As System.Windows.Forms.RadioButton
End Class
