<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgMessageBox2R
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
        Me.PIC_ICON = New System.Windows.Forms.PictureBox()
        Me.PNL_MESSAGE = New System.Windows.Forms.Panel()
        Me.LBL_MESSAGE = New System.Windows.Forms.Label()
        Me.LBL_ADD_MESSAGE = New System.Windows.Forms.Label()
        Me.BTN_1 = New System.Windows.Forms.Button()
        Me.BTN_2 = New System.Windows.Forms.Button()
        Me.BTN_3 = New System.Windows.Forms.Button()
        Me.TMR_CLOSE = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PIC_ICON, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_MESSAGE.SuspendLayout()
        Me.SuspendLayout()
        '
        'PIC_ICON
        '
        Me.PIC_ICON.Location = New System.Drawing.Point(12, 12)
        Me.PIC_ICON.Name = "PIC_ICON"
        Me.PIC_ICON.Size = New System.Drawing.Size(32, 32)
        Me.PIC_ICON.TabIndex = 0
        Me.PIC_ICON.TabStop = False
        '
        'PNL_MESSAGE
        '
        Me.PNL_MESSAGE.AutoScroll = True
        Me.PNL_MESSAGE.Controls.Add(Me.LBL_MESSAGE)
        Me.PNL_MESSAGE.Location = New System.Drawing.Point(56, 12)
        Me.PNL_MESSAGE.Name = "PNL_MESSAGE"
        Me.PNL_MESSAGE.Size = New System.Drawing.Size(300, 32)
        Me.PNL_MESSAGE.TabIndex = 1
        '
        'LBL_MESSAGE
        '
        Me.LBL_MESSAGE.Location = New System.Drawing.Point(0, 0)
        Me.LBL_MESSAGE.Name = "LBL_MESSAGE"
        Me.LBL_MESSAGE.Size = New System.Drawing.Size(0, 12)
        Me.LBL_MESSAGE.TabIndex = 0
        '
        'LBL_ADD_MESSAGE
        '
        Me.LBL_ADD_MESSAGE.ForeColor = System.Drawing.Color.Green
        Me.LBL_ADD_MESSAGE.Location = New System.Drawing.Point(56, 56)
        Me.LBL_ADD_MESSAGE.Name = "LBL_ADD_MESSAGE"
        Me.LBL_ADD_MESSAGE.Size = New System.Drawing.Size(0, 12)
        Me.LBL_ADD_MESSAGE.TabIndex = 2
        Me.LBL_ADD_MESSAGE.Visible = False
        '
        'BTN_1
        '
        Me.BTN_1.BackColor = System.Drawing.Color.GhostWhite
        Me.BTN_1.Location = New System.Drawing.Point(12, 80)
        Me.BTN_1.Name = "BTN_1"
        Me.BTN_1.Size = New System.Drawing.Size(88, 26)
        Me.BTN_1.TabIndex = 3
        Me.BTN_1.UseVisualStyleBackColor = False
        '
        'BTN_2
        '
        Me.BTN_2.BackColor = System.Drawing.Color.GhostWhite
        Me.BTN_2.Location = New System.Drawing.Point(106, 80)
        Me.BTN_2.Name = "BTN_2"
        Me.BTN_2.Size = New System.Drawing.Size(88, 26)
        Me.BTN_2.TabIndex = 4
        Me.BTN_2.UseVisualStyleBackColor = False
        '
        'BTN_3
        '
        Me.BTN_3.BackColor = System.Drawing.Color.GhostWhite
        Me.BTN_3.Location = New System.Drawing.Point(200, 80)
        Me.BTN_3.Name = "BTN_3"
        Me.BTN_3.Size = New System.Drawing.Size(88, 26)
        Me.BTN_3.TabIndex = 5
        Me.BTN_3.UseVisualStyleBackColor = False
        '
        'TMR_CLOSE
        '
        '
        'dlgMessageBox2R
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(368, 118)
        Me.Controls.Add(Me.PIC_ICON)
        Me.Controls.Add(Me.PNL_MESSAGE)
        Me.Controls.Add(Me.LBL_ADD_MESSAGE)
        Me.Controls.Add(Me.BTN_1)
        Me.Controls.Add(Me.BTN_2)
        Me.Controls.Add(Me.BTN_3)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgMessageBox2R"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.PIC_ICON, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_MESSAGE.ResumeLayout(False)
        Me.PNL_MESSAGE.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PIC_ICON As System.Windows.Forms.PictureBox
    Friend WithEvents PNL_MESSAGE As System.Windows.Forms.Panel
    Friend WithEvents LBL_MESSAGE As System.Windows.Forms.Label
    Friend WithEvents LBL_ADD_MESSAGE As System.Windows.Forms.Label
    Friend WithEvents BTN_1 As System.Windows.Forms.Button
    Friend WithEvents BTN_2 As System.Windows.Forms.Button
    Friend WithEvents BTN_3 As System.Windows.Forms.Button
    Friend WithEvents TMR_CLOSE As System.Windows.Forms.Timer
End Class
