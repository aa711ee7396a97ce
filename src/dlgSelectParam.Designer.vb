<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSelectParam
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
        Me.LBL_DST_FILENAME2 = New System.Windows.Forms.Label()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_ADD_PARAM = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TXT_SRC_FILENAME = New System.Windows.Forms.TextBox()
        Me.BTN_CANCEL = New System.Windows.Forms.Button()
        Me.LST_DST_FILENAME = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LNK_SEL_ALL = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'LBL_DST_FILENAME2
        '
        Me.LBL_DST_FILENAME2.AutoSize = True
        Me.LBL_DST_FILENAME2.ForeColor = System.Drawing.Color.Blue
        Me.LBL_DST_FILENAME2.Location = New System.Drawing.Point(6, 49)
        Me.LBL_DST_FILENAME2.Name = "LBL_DST_FILENAME2"
        Me.LBL_DST_FILENAME2.Size = New System.Drawing.Size(188, 12)
        Me.LBL_DST_FILENAME2.TabIndex = 0
        Me.LBL_DST_FILENAME2.Text = "作成先ファイル名を選択して下さい。"
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.Color.GhostWhite
        Me.BTN_OK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN_OK.ForeColor = System.Drawing.Color.Red
        Me.BTN_OK.Location = New System.Drawing.Point(381, 157)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(152, 29)
        Me.BTN_OK.TabIndex = 1
        Me.BTN_OK.Text = "作成"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_ADD_PARAM
        '
        Me.BTN_ADD_PARAM.BackColor = System.Drawing.Color.GhostWhite
        Me.BTN_ADD_PARAM.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN_ADD_PARAM.ForeColor = System.Drawing.Color.Blue
        Me.BTN_ADD_PARAM.Location = New System.Drawing.Point(5, 157)
        Me.BTN_ADD_PARAM.Name = "BTN_ADD_PARAM"
        Me.BTN_ADD_PARAM.Size = New System.Drawing.Size(152, 29)
        Me.BTN_ADD_PARAM.TabIndex = 2
        Me.BTN_ADD_PARAM.TabStop = False
        Me.BTN_ADD_PARAM.Text = "パラメータの追加"
        Me.BTN_ADD_PARAM.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(6, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 12)
        Me.Label2.TabIndex = 1004
        Me.Label2.Text = "作成元ファイル名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TXT_SRC_FILENAME
        '
        Me.TXT_SRC_FILENAME.BackColor = System.Drawing.Color.LightYellow
        Me.TXT_SRC_FILENAME.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TXT_SRC_FILENAME.Location = New System.Drawing.Point(6, 20)
        Me.TXT_SRC_FILENAME.Name = "TXT_SRC_FILENAME"
        Me.TXT_SRC_FILENAME.ReadOnly = True
        Me.TXT_SRC_FILENAME.Size = New System.Drawing.Size(525, 22)
        Me.TXT_SRC_FILENAME.TabIndex = 1005
        Me.TXT_SRC_FILENAME.TabStop = False
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_CANCEL.Location = New System.Drawing.Point(0, 0)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(0, 0)
        Me.BTN_CANCEL.TabIndex = 3
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel"
        Me.BTN_CANCEL.UseVisualStyleBackColor = True
        '
        'LST_DST_FILENAME
        '
        Me.LST_DST_FILENAME.CheckOnClick = True
        Me.LST_DST_FILENAME.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LST_DST_FILENAME.FormattingEnabled = True
        Me.LST_DST_FILENAME.Location = New System.Drawing.Point(6, 63)
        Me.LST_DST_FILENAME.Name = "LST_DST_FILENAME"
        Me.LST_DST_FILENAME.Size = New System.Drawing.Size(525, 89)
        Me.LST_DST_FILENAME.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(6, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 12)
        Me.Label1.TabIndex = 1006
        Me.Label1.Text = "作成先ファイル名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LNK_SEL_ALL
        '
        Me.LNK_SEL_ALL.AutoSize = True
        Me.LNK_SEL_ALL.LinkColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LNK_SEL_ALL.Location = New System.Drawing.Point(200, 49)
        Me.LNK_SEL_ALL.Name = "LNK_SEL_ALL"
        Me.LNK_SEL_ALL.Size = New System.Drawing.Size(52, 12)
        Me.LNK_SEL_ALL.TabIndex = 1007
        Me.LNK_SEL_ALL.TabStop = True
        Me.LNK_SEL_ALL.Text = "全て選択"
        '
        'dlgSelectParam
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelButton = Me.BTN_CANCEL
        Me.ClientSize = New System.Drawing.Size(539, 190)
        Me.Controls.Add(Me.LNK_SEL_ALL)
        Me.Controls.Add(Me.LBL_DST_FILENAME2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LST_DST_FILENAME)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.TXT_SRC_FILENAME)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BTN_ADD_PARAM)
        Me.Controls.Add(Me.BTN_OK)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSelectParam"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "パラメータの選択"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_DST_FILENAME2 As System.Windows.Forms.Label
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents BTN_ADD_PARAM As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TXT_SRC_FILENAME As System.Windows.Forms.TextBox
    Friend WithEvents BTN_CANCEL As System.Windows.Forms.Button
    Friend WithEvents LST_DST_FILENAME As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LNK_SEL_ALL As System.Windows.Forms.LinkLabel
End Class
