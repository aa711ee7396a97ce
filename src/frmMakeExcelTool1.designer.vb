<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMakeExcelTool1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMakeExcelTool1))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MNU_OPTION = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_EDIT_DATA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_MAKE_MACROBOOK = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_CHG_MACRO_PATH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_EXPORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_IMPORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_INITIALIZE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MNU_MAKE_SHORTCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_VERSION = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_HELP = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Bisque
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Purple
        Me.Label3.Location = New System.Drawing.Point(4, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(447, 184)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_OPTION})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.MenuStrip1.ShowItemToolTips = True
        Me.MenuStrip1.Size = New System.Drawing.Size(456, 24)
        Me.MenuStrip1.TabIndex = 74
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MNU_OPTION
        '
        Me.MNU_OPTION.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_EDIT_DATA, Me.ToolStripSeparator1, Me.MNU_MAKE_MACROBOOK, Me.MNU_CHG_MACRO_PATH, Me.ToolStripSeparator2, Me.MNU_EXPORT, Me.MNU_IMPORT, Me.ToolStripSeparator3, Me.MNU_INITIALIZE, Me.ToolStripSeparator4, Me.MNU_MAKE_SHORTCUT, Me.MNU_VERSION, Me.MNU_HELP})
        Me.MNU_OPTION.Name = "MNU_OPTION"
        Me.MNU_OPTION.Size = New System.Drawing.Size(80, 24)
        Me.MNU_OPTION.Text = "オプション"
        Me.MNU_OPTION.ToolTipText = "[オプション]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "オプションメニューを表示します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'MNU_EDIT_DATA
        '
        Me.MNU_EDIT_DATA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_EDIT_DATA.Name = "MNU_EDIT_DATA"
        Me.MNU_EDIT_DATA.Size = New System.Drawing.Size(208, 22)
        Me.MNU_EDIT_DATA.Text = "登録内容の変更"
        Me.MNU_EDIT_DATA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_EDIT_DATA.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_EDIT_DATA.ToolTipText = "[登録内容の変更]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録済みの登録内容の変更を行ないます。"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(205, 6)
        '
        'MNU_MAKE_MACROBOOK
        '
        Me.MNU_MAKE_MACROBOOK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_MAKE_MACROBOOK.Name = "MNU_MAKE_MACROBOOK"
        Me.MNU_MAKE_MACROBOOK.Size = New System.Drawing.Size(208, 22)
        Me.MNU_MAKE_MACROBOOK.Text = "初期化マクロブック作成"
        Me.MNU_MAKE_MACROBOOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_MAKE_MACROBOOK.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_MAKE_MACROBOOK.ToolTipText = "[初期化マクロブック作成]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "初期化マクロブックのテンプレートを開きます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "実際の初期化マクロブックはマクロブック収容先フォルダに" &
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "名前を付けて保存させて下さい。"
        '
        'MNU_CHG_MACRO_PATH
        '
        Me.MNU_CHG_MACRO_PATH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_CHG_MACRO_PATH.Name = "MNU_CHG_MACRO_PATH"
        Me.MNU_CHG_MACRO_PATH.Size = New System.Drawing.Size(208, 22)
        Me.MNU_CHG_MACRO_PATH.Text = "マクロブック収容先"
        Me.MNU_CHG_MACRO_PATH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_CHG_MACRO_PATH.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_CHG_MACRO_PATH.ToolTipText = "[マクロブック収容先]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "初期化マクロブックの収容先を変更します。"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(205, 6)
        '
        'MNU_EXPORT
        '
        Me.MNU_EXPORT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_EXPORT.Name = "MNU_EXPORT"
        Me.MNU_EXPORT.Size = New System.Drawing.Size(208, 22)
        Me.MNU_EXPORT.Text = "設定エクスポート"
        Me.MNU_EXPORT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_EXPORT.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_EXPORT.ToolTipText = "[設定エクスポート]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定をファイルにエクスポートします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'MNU_IMPORT
        '
        Me.MNU_IMPORT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_IMPORT.Name = "MNU_IMPORT"
        Me.MNU_IMPORT.Size = New System.Drawing.Size(208, 22)
        Me.MNU_IMPORT.Text = "設定インポート"
        Me.MNU_IMPORT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_IMPORT.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_IMPORT.ToolTipText = "[設定インポート]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ファイルから設定をインポートします。"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(205, 6)
        '
        'MNU_INITIALIZE
        '
        Me.MNU_INITIALIZE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_INITIALIZE.Name = "MNU_INITIALIZE"
        Me.MNU_INITIALIZE.Size = New System.Drawing.Size(208, 22)
        Me.MNU_INITIALIZE.Text = "設定初期化"
        Me.MNU_INITIALIZE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_INITIALIZE.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_INITIALIZE.ToolTipText = "[設定初期化]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定を初期化します。"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(205, 6)
        '
        'MNU_MAKE_SHORTCUT
        '
        Me.MNU_MAKE_SHORTCUT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_MAKE_SHORTCUT.Name = "MNU_MAKE_SHORTCUT"
        Me.MNU_MAKE_SHORTCUT.Size = New System.Drawing.Size(208, 22)
        Me.MNU_MAKE_SHORTCUT.Text = "ショートカット作成"
        Me.MNU_MAKE_SHORTCUT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_MAKE_SHORTCUT.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_MAKE_SHORTCUT.ToolTipText = "[ショートカット作成]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "デスクトップにショートカットを作成します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "このショートカットは" &
    "ドラッグ＆ドロップを受けることができます。"
        '
        'MNU_VERSION
        '
        Me.MNU_VERSION.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_VERSION.Name = "MNU_VERSION"
        Me.MNU_VERSION.Size = New System.Drawing.Size(208, 22)
        Me.MNU_VERSION.Text = "バージョン情報"
        Me.MNU_VERSION.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_VERSION.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_VERSION.ToolTipText = "[バージョン情報]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "バージョン情報を表示します。"
        '
        'MNU_HELP
        '
        Me.MNU_HELP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MNU_HELP.Name = "MNU_HELP"
        Me.MNU_HELP.Size = New System.Drawing.Size(208, 22)
        Me.MNU_HELP.Text = "概要説明"
        Me.MNU_HELP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MNU_HELP.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MNU_HELP.ToolTipText = "[概要説明]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "概要説明テキストを表示します。"
        '
        'Timer1
        '
        '
        'frmMakeExcelTool1
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(456, 218)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMakeExcelTool1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Excelテンプレート・アドイン作成"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label3 As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents MNU_OPTION As ToolStripMenuItem
    Friend WithEvents MNU_EDIT_DATA As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents MNU_CHG_MACRO_PATH As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents MNU_EXPORT As ToolStripMenuItem
    Friend WithEvents MNU_IMPORT As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents MNU_INITIALIZE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents MNU_HELP As ToolStripMenuItem
    Friend WithEvents MNU_VERSION As ToolStripMenuItem
    Friend WithEvents MNU_MAKE_SHORTCUT As ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MNU_MAKE_MACROBOOK As ToolStripMenuItem
End Class
