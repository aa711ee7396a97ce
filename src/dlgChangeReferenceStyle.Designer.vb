<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgChangeReferenceStyle
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使わないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OPT_REF_A1_ALL = New System.Windows.Forms.RadioButton()
        Me.OPT_REF_R1C1_ALL = New System.Windows.Forms.RadioButton()
        Me.OPT_REF_A1_SEL = New System.Windows.Forms.RadioButton()
        Me.OPT_REF_R1C1_SEL = New System.Windows.Forms.RadioButton()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.GRB_REFERENCE_STYLE = New MakeExcelTool1.ColoredGroupBox1()
        Me.BTN_CANCEL = New System.Windows.Forms.Button()
        Me.OPT_REF_NON_ALL = New System.Windows.Forms.RadioButton()
        Me.OPT_REF_NON_SEL = New System.Windows.Forms.RadioButton()
        Me.GRB_REFERENCE_STYLE.SuspendLayout()
        Me.SuspendLayout()
        '
        'OPT_REF_A1_ALL
        '
        Me.OPT_REF_A1_ALL.AutoSize = True
        Me.OPT_REF_A1_ALL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_REF_A1_ALL.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_A1_ALL.Location = New System.Drawing.Point(8, 40)
        Me.OPT_REF_A1_ALL.Name = "OPT_REF_A1_ALL"
        Me.OPT_REF_A1_ALL.Size = New System.Drawing.Size(191, 16)
        Me.OPT_REF_A1_ALL.TabIndex = 1
        Me.OPT_REF_A1_ALL.TabStop = True
        Me.OPT_REF_A1_ALL.Text = "全て「A1参照形式」に変更する"
        Me.OPT_REF_A1_ALL.UseVisualStyleBackColor = True
        '
        'OPT_REF_R1C1_ALL
        '
        Me.OPT_REF_R1C1_ALL.AutoSize = True
        Me.OPT_REF_R1C1_ALL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_REF_R1C1_ALL.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_R1C1_ALL.Location = New System.Drawing.Point(8, 62)
        Me.OPT_REF_R1C1_ALL.Name = "OPT_REF_R1C1_ALL"
        Me.OPT_REF_R1C1_ALL.Size = New System.Drawing.Size(203, 16)
        Me.OPT_REF_R1C1_ALL.TabIndex = 2
        Me.OPT_REF_R1C1_ALL.TabStop = True
        Me.OPT_REF_R1C1_ALL.Text = "全て「R1C1参照形式」に変更する"
        Me.OPT_REF_R1C1_ALL.UseVisualStyleBackColor = True
        '
        'OPT_REF_A1_SEL
        '
        Me.OPT_REF_A1_SEL.AutoSize = True
        Me.OPT_REF_A1_SEL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_REF_A1_SEL.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_A1_SEL.Location = New System.Drawing.Point(8, 84)
        Me.OPT_REF_A1_SEL.Name = "OPT_REF_A1_SEL"
        Me.OPT_REF_A1_SEL.Size = New System.Drawing.Size(383, 16)
        Me.OPT_REF_A1_SEL.TabIndex = 3
        Me.OPT_REF_A1_SEL.TabStop = True
        Me.OPT_REF_A1_SEL.Text = "初期化マクロブックの登録がないものは「A1参照形式」に変更する"
        Me.OPT_REF_A1_SEL.UseVisualStyleBackColor = True
        '
        'OPT_REF_R1C1_SEL
        '
        Me.OPT_REF_R1C1_SEL.AutoSize = True
        Me.OPT_REF_R1C1_SEL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_REF_R1C1_SEL.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_R1C1_SEL.Location = New System.Drawing.Point(8, 106)
        Me.OPT_REF_R1C1_SEL.Name = "OPT_REF_R1C1_SEL"
        Me.OPT_REF_R1C1_SEL.Size = New System.Drawing.Size(395, 16)
        Me.OPT_REF_R1C1_SEL.TabIndex = 4
        Me.OPT_REF_R1C1_SEL.TabStop = True
        Me.OPT_REF_R1C1_SEL.Text = "初期化マクロブックの登録がないものは「R1C1参照形式」に変更する"
        Me.OPT_REF_R1C1_SEL.UseVisualStyleBackColor = True
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.Color.GhostWhite
        Me.BTN_OK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN_OK.ForeColor = System.Drawing.Color.Red
        Me.BTN_OK.Location = New System.Drawing.Point(267, 160)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(152, 29)
        Me.BTN_OK.TabIndex = 1
        Me.BTN_OK.Text = "一括変更"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'GRB_REFERENCE_STYLE
        '
        Me.GRB_REFERENCE_STYLE.AddWidth = 6
        Me.GRB_REFERENCE_STYLE.AdjustHeight = 10
        Me.GRB_REFERENCE_STYLE.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_NON_SEL)
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_NON_ALL)
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_A1_ALL)
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_R1C1_ALL)
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_R1C1_SEL)
        Me.GRB_REFERENCE_STYLE.Controls.Add(Me.OPT_REF_A1_SEL)
        Me.GRB_REFERENCE_STYLE.ForeColor = System.Drawing.Color.Purple
        Me.GRB_REFERENCE_STYLE.Location = New System.Drawing.Point(4, 5)
        Me.GRB_REFERENCE_STYLE.Name = "GRB_REFERENCE_STYLE"
        Me.GRB_REFERENCE_STYLE.Size = New System.Drawing.Size(415, 150)
        Me.GRB_REFERENCE_STYLE.TabIndex = 0
        Me.GRB_REFERENCE_STYLE.TabStop = False
        Me.GRB_REFERENCE_STYLE.Text = "一括変更する方法を選択して下さい"
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_CANCEL.Location = New System.Drawing.Point(0, 0)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(0, 0)
        Me.BTN_CANCEL.TabIndex = 2
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel"
        Me.BTN_CANCEL.UseVisualStyleBackColor = True
        '
        'OPT_REF_NON_ALL
        '
        Me.OPT_REF_NON_ALL.AutoSize = True
        Me.OPT_REF_NON_ALL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_REF_NON_ALL.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_NON_ALL.Location = New System.Drawing.Point(8, 18)
        Me.OPT_REF_NON_ALL.Name = "OPT_REF_NON_ALL"
        Me.OPT_REF_NON_ALL.Size = New System.Drawing.Size(191, 16)
        Me.OPT_REF_NON_ALL.TabIndex = 0
        Me.OPT_REF_NON_ALL.TabStop = True
        Me.OPT_REF_NON_ALL.Text = "全て「変更しない」に変更する"
        Me.OPT_REF_NON_ALL.UseVisualStyleBackColor = True
        '
        'OPT_REF_NON_SEL
        '
        Me.OPT_REF_NON_SEL.AutoSize = True
        Me.OPT_REF_NON_SEL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_REF_NON_SEL.ForeColor = System.Drawing.Color.Blue
        Me.OPT_REF_NON_SEL.Location = New System.Drawing.Point(8, 128)
        Me.OPT_REF_NON_SEL.Name = "OPT_REF_NON_SEL"
        Me.OPT_REF_NON_SEL.Size = New System.Drawing.Size(383, 16)
        Me.OPT_REF_NON_SEL.TabIndex = 5
        Me.OPT_REF_NON_SEL.TabStop = True
        Me.OPT_REF_NON_SEL.Text = "初期化マクロブックの登録があるものは「変更しない」に変更する"
        Me.OPT_REF_NON_SEL.UseVisualStyleBackColor = True
        '
        'dlgChangeReferenceStyle
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelButton = Me.BTN_CANCEL
        Me.ClientSize = New System.Drawing.Size(425, 195)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.GRB_REFERENCE_STYLE)
        Me.Controls.Add(Me.BTN_OK)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgChangeReferenceStyle"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "参照形式(Excel)一括変更"
        Me.GRB_REFERENCE_STYLE.ResumeLayout(False)
        Me.GRB_REFERENCE_STYLE.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OPT_REF_A1_ALL As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_REF_R1C1_ALL As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_REF_A1_SEL As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_REF_R1C1_SEL As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents GRB_REFERENCE_STYLE As MakeExcelTool1.ColoredGroupBox1
    Friend WithEvents BTN_CANCEL As System.Windows.Forms.Button
    Friend WithEvents OPT_REF_NON_SEL As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_REF_NON_ALL As System.Windows.Forms.RadioButton
End Class
