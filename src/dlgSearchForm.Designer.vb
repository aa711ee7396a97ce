<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSearchForm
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
        Me.CBO_KOUMOKU = New System.Windows.Forms.ComboBox()
        Me.CBO_JOKEN = New System.Windows.Forms.ComboBox()
        Me.TXT_NAIYOU = New System.Windows.Forms.TextBox()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_CANCEL = New System.Windows.Forms.Button()
        Me.LBL_UPDATE2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CBO_KOUMOKU
        '
        Me.CBO_KOUMOKU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBO_KOUMOKU.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CBO_KOUMOKU.FormattingEnabled = True
        Me.CBO_KOUMOKU.Items.AddRange(New Object() {"作成元ファイル名", "作成先ファイル名", "初期化マクロブック"})
        Me.CBO_KOUMOKU.Location = New System.Drawing.Point(42, 9)
        Me.CBO_KOUMOKU.Name = "CBO_KOUMOKU"
        Me.CBO_KOUMOKU.Size = New System.Drawing.Size(199, 21)
        Me.CBO_KOUMOKU.TabIndex = 0
        '
        'CBO_JOKEN
        '
        Me.CBO_JOKEN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBO_JOKEN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CBO_JOKEN.FormattingEnabled = True
        Me.CBO_JOKEN.Items.AddRange(New Object() {"と等しい", "と等しくない", "で始まる", "で始まらない", "で終わる", "で終わらない", "を含む", "を含まない"})
        Me.CBO_JOKEN.Location = New System.Drawing.Point(42, 36)
        Me.CBO_JOKEN.Name = "CBO_JOKEN"
        Me.CBO_JOKEN.Size = New System.Drawing.Size(199, 21)
        Me.CBO_JOKEN.TabIndex = 1
        '
        'TXT_NAIYOU
        '
        Me.TXT_NAIYOU.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TXT_NAIYOU.Location = New System.Drawing.Point(42, 63)
        Me.TXT_NAIYOU.Name = "TXT_NAIYOU"
        Me.TXT_NAIYOU.Size = New System.Drawing.Size(199, 20)
        Me.TXT_NAIYOU.TabIndex = 2
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.Color.GhostWhite
        Me.BTN_OK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN_OK.ForeColor = System.Drawing.Color.Red
        Me.BTN_OK.Location = New System.Drawing.Point(166, 87)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(76, 29)
        Me.BTN_OK.TabIndex = 5
        Me.BTN_OK.Text = "検索"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_CANCEL.Location = New System.Drawing.Point(0, 0)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(0, 0)
        Me.BTN_CANCEL.TabIndex = 100
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel"
        Me.BTN_CANCEL.UseVisualStyleBackColor = True
        '
        'LBL_UPDATE2
        '
        Me.LBL_UPDATE2.AutoSize = True
        Me.LBL_UPDATE2.ForeColor = System.Drawing.Color.Green
        Me.LBL_UPDATE2.Location = New System.Drawing.Point(11, 13)
        Me.LBL_UPDATE2.Name = "LBL_UPDATE2"
        Me.LBL_UPDATE2.Size = New System.Drawing.Size(29, 12)
        Me.LBL_UPDATE2.TabIndex = 1007
        Me.LBL_UPDATE2.Text = "項目"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(11, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 1008
        Me.Label1.Text = "条件"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(11, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 1009
        Me.Label2.Text = "内容"
        '
        'dlgSearchForm
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelButton = Me.BTN_CANCEL
        Me.ClientSize = New System.Drawing.Size(253, 121)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LBL_UPDATE2)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.TXT_NAIYOU)
        Me.Controls.Add(Me.CBO_JOKEN)
        Me.Controls.Add(Me.CBO_KOUMOKU)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSearchForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "検索(抽出条件指定)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CBO_KOUMOKU As System.Windows.Forms.ComboBox
    Friend WithEvents CBO_JOKEN As System.Windows.Forms.ComboBox
    Friend WithEvents TXT_NAIYOU As System.Windows.Forms.TextBox
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents BTN_CANCEL As System.Windows.Forms.Button
    Friend WithEvents LBL_UPDATE2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
