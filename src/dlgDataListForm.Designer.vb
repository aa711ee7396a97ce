<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlgDataListForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.BTN_CANCEL = New System.Windows.Forms.Button()
        Me.DGV_ICHIRAN = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MNU_KENSAKU = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_KAIJO = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_COL_RESET = New System.Windows.Forms.ToolStripMenuItem()
        Me.PNL_SYORITYU = New System.Windows.Forms.Panel()
        Me.LBL_SYORITYU = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.STS_GUIDE = New System.Windows.Forms.ToolStripStatusLabel()
        Me.STS_KENSU = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MNU_CHG_REF = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DGV_ICHIRAN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.PNL_SYORITYU.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Location = New System.Drawing.Point(0, 0)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(0, 0)
        Me.BTN_CANCEL.TabIndex = 999
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel"
        Me.BTN_CANCEL.UseVisualStyleBackColor = True
        '
        'DGV_ICHIRAN
        '
        Me.DGV_ICHIRAN.AllowUserToAddRows = False
        Me.DGV_ICHIRAN.AllowUserToDeleteRows = False
        Me.DGV_ICHIRAN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_ICHIRAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_ICHIRAN.Location = New System.Drawing.Point(0, 24)
        Me.DGV_ICHIRAN.Name = "DGV_ICHIRAN"
        Me.DGV_ICHIRAN.ReadOnly = True
        Me.DGV_ICHIRAN.RowTemplate.Height = 21
        Me.DGV_ICHIRAN.Size = New System.Drawing.Size(752, 375)
        Me.DGV_ICHIRAN.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_KENSAKU, Me.MNU_KAIJO, Me.MNU_EXCEL, Me.MNU_CHG_REF, Me.MNU_COL_RESET})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.MenuStrip1.ShowItemToolTips = True
        Me.MenuStrip1.Size = New System.Drawing.Size(752, 24)
        Me.MenuStrip1.TabIndex = 1000
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MNU_KENSAKU
        '
        Me.MNU_KENSAKU.Name = "MNU_KENSAKU"
        Me.MNU_KENSAKU.Size = New System.Drawing.Size(43, 24)
        Me.MNU_KENSAKU.Text = "検索"
        Me.MNU_KENSAKU.ToolTipText = "[検索]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録済みパラメータの検索を行な" &
    "います。"
        '
        'MNU_KAIJO
        '
        Me.MNU_KAIJO.Name = "MNU_KAIJO"
        Me.MNU_KAIJO.Size = New System.Drawing.Size(77, 24)
        Me.MNU_KAIJO.Text = "検索の解除"
        Me.MNU_KAIJO.ToolTipText = "[検索の解除]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索絞り込み状態を" &
    "解除します。"
        '
        'MNU_EXCEL
        '
        Me.MNU_EXCEL.Name = "MNU_EXCEL"
        Me.MNU_EXCEL.Size = New System.Drawing.Size(70, 24)
        Me.MNU_EXCEL.Text = "Excel出力"
        Me.MNU_EXCEL.ToolTipText = "[Excel出力]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "現在の一覧をExcelに出" &
    "力します。"
        '
        'MNU_COL_RESET
        '
        Me.MNU_COL_RESET.Name = "MNU_COL_RESET"
        Me.MNU_COL_RESET.Size = New System.Drawing.Size(128, 24)
        Me.MNU_COL_RESET.Text = "列位置・配置をリセット"
        Me.MNU_COL_RESET.ToolTipText = "[列位置・配置をリセット]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "列配置や列幅の変更をリセッ" &
    "トして初期状態に戻します。"
        '
        'PNL_SYORITYU
        '
        Me.PNL_SYORITYU.BackColor = System.Drawing.Color.Brown
        Me.PNL_SYORITYU.Controls.Add(Me.LBL_SYORITYU)
        Me.PNL_SYORITYU.Location = New System.Drawing.Point(255, 183)
        Me.PNL_SYORITYU.Name = "PNL_SYORITYU"
        Me.PNL_SYORITYU.Size = New System.Drawing.Size(243, 54)
        Me.PNL_SYORITYU.TabIndex = 1001
        '
        'LBL_SYORITYU
        '
        Me.LBL_SYORITYU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LBL_SYORITYU.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LBL_SYORITYU.ForeColor = System.Drawing.Color.Blue
        Me.LBL_SYORITYU.Location = New System.Drawing.Point(1, 1)
        Me.LBL_SYORITYU.Name = "LBL_SYORITYU"
        Me.LBL_SYORITYU.Size = New System.Drawing.Size(241, 52)
        Me.LBL_SYORITYU.TabIndex = 0
        Me.LBL_SYORITYU.Text = "データ抽出処理中です．．．"
        Me.LBL_SYORITYU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.STS_GUIDE, Me.STS_KENSU})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 399)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(752, 22)
        Me.StatusStrip1.TabIndex = 1002
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'STS_GUIDE
        '
        Me.STS_GUIDE.Name = "STS_GUIDE"
        Me.STS_GUIDE.Size = New System.Drawing.Size(198, 17)
        Me.STS_GUIDE.Text = "修正・参照したい行をクリックして下さい。"
        '
        'STS_KENSU
        '
        Me.STS_KENSU.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.STS_KENSU.Name = "STS_KENSU"
        Me.STS_KENSU.Size = New System.Drawing.Size(35, 17)
        Me.STS_KENSU.Text = "(0件)"
        '
        'MNU_CHG_REF
        '
        Me.MNU_CHG_REF.Name = "MNU_CHG_REF"
        Me.MNU_CHG_REF.Size = New System.Drawing.Size(150, 24)
        Me.MNU_CHG_REF.Text = "参照形式(Excel)一括変更"
        '
        'dlgDataListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(752, 421)
        Me.Controls.Add(Me.DGV_ICHIRAN)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PNL_SYORITYU)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimizeBox = False
        Me.Name = "dlgDataListForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "登録済みパラメータ一覧"
        CType(Me.DGV_ICHIRAN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PNL_SYORITYU.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BTN_CANCEL As System.Windows.Forms.Button
    Friend WithEvents DGV_ICHIRAN As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MNU_COL_RESET As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PNL_SYORITYU As System.Windows.Forms.Panel
    Friend WithEvents LBL_SYORITYU As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents STS_GUIDE As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents STS_KENSU As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MNU_KENSAKU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_KAIJO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_CHG_REF As System.Windows.Forms.ToolStripMenuItem
End Class
