' Main window that takes an Excel workbook path from a drop, from the command line or through
' prpBookFullname, then opens either a new-entry form or a parameter-selection dialog, depending
' on whether the file name is already in the shared table g_tblMakeExcelData. Each of those three
' entry points only stores the path in g_strBookFullname and starts Timer1. The tick handler then
' calls GP_MakeTemplateAddin, so the dialogs open after the triggering event has returned. The
' table is rebuilt from My.Settings.MakeExcelData in Form_Shown and written back in
' Form_FormClosed only while g_swNeedUpdate is True, in the same tab-separated record format that
' export and import use. Menu commands run only when g_blnEnabledODC is True and
' g_objOmitDoubleClick.CheckDoubleClick(False) returns False.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class frmMakeExcelTool1
    '
    '   frmMakeExcelTool1.vb
    '
    '   Excelテンプレート・アドイン作成
    '   Make Excel Templete AddIn
    '
    Private Const g_cnsDocumentFile As String = "Excelテンプレート・アドイン作成.txt"     ' 概要説明ファイル名
    ''' <summary>
    ''' Both file names are resolved against the executable's folder
    ''' (My.Application.Info.DirectoryPath) and passed to Process.Start, which hands them to the
    ''' shell's default program for their type.
    ''' </summary>
    Private Const g_cnsDefaultMacroBook As String = "初期化マクロブック(原紙).xltm"       ' 初期化マクロブック=原紙
    '
    Private g_objOmitDoubleClick As clsOmitDoubleClick2         ' ダブルクリック抑止クラスのインスタンス
    ''' <summary>
    ''' Starts False and is passed to the clsOmitDoubleClick2 constructor. Nothing else in this form
    ''' assigns it, so every menu handler does nothing unless that constructor changes it.
    ''' </summary>
    Private g_blnEnabledODC As Boolean = False                  ' ダブルクリック抑止クラスの使用可フラグ(true=使用可)
    '
    Private g_strBookFullname As String     ' エクセルファイルのフルパス名
    '
    Public Sub New()
        '
        '   この呼び出しはデザイナーで必要です。
        '
        InitializeComponent()
        '
        If Me.DesignMode = False Then                   ' デザインモードでない?
            My.Application.TargetForm = Me              ' MyApplicationプロパティが使用するフォームを登録するメソッド
            ' The helper receives this form and the flag. Its Shown property is set only at the
            ' end of Form_Shown, after the registered data has been loaded.
            g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, True, g_blnEnabledODC)
            '
            '   この位置で調整しないとフォームサイズがおかしくなる
            '
            GP_AdjustFormSizeByDpi(Me)                  ' このフォームのDPIに合わせてフォームサイズを調整する
            '
        End If
        '
    End Sub
    '
    '   ドロップ処理
    '
    Private Sub Form_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
                                    Handles Me.DragDrop
        '
        '   ファイルならばテンプレート・アドイン作成
        '
        If (e.Data.GetDataPresent(DataFormats.FileDrop) = True) Then        ' ファイルがドロップされた？
            ' GetData returns every dropped path, but the loop keeps only the first one that
            ' exists as a file. Dropping three workbooks processes just the first existing one.
            Dim filePaths() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())  ' ドロップされたファイル情報を代入
            '
            For Each strFilePath As String In filePaths
                ' Folders fail File.Exists, so dropping only folders starts nothing.
                If File.Exists(strFilePath) = True Then
                    g_strBookFullname = strFilePath         ' エクセルファイルのフルパス名をセット
                    ' Timer1_Tick stops the timer before doing any work, so this Start yields a
                    ' single call even if DoEvents lets further messages through.
                    Timer1.Start()                          ' タイマー起動
                    System.Windows.Forms.Application.DoEvents()
                    Exit For
                End If
            Next
            '
            Try
                ' Brings the window whose title matches Me.Text to the front after the drop. Any
                ' failure, such as no matching window, is ignored.
                AppActivate(Me.Text)                        ' アプリケーションをアクティベート
            Catch ex As System.Exception
                '
            End Try
            '
        End If
        '
    End Sub
    '
    '   ドラッグ開始処理
    '
    Private Sub Form_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
                                    Handles Me.DragEnter
        '
        ' ドラッグされたデータの形式をチェック
        If (e.Data.GetDataPresent(DataFormats.FileDrop) = True) Then
            ' Copy is offered only for file lists. Any other data is refused here, so
            ' Form_DragDrop is reached only for drops the user was shown as accepted.
            e.Effect = DragDropEffects.Copy      ' データをコピー
        Else
            e.Effect = DragDropEffects.None      ' データを受け入れない
        End If
        '
    End Sub
    '
    '   終了処理
    '
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                    Handles Me.FormClosed
        '
        '   データーを保存
        '
        GP_SaveMakeExcelData()
        '
    End Sub
    '
    '   初期化処理
    '
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
                                    Handles MyBase.Load
        '
        '   設定引き継ぎ
        '
        With My.Settings
            ' Clearing UpdateRequired and saving straight away keeps Upgrade from running again on
            ' later starts; it runs only while the flag is still set for the current settings.
            If (.UpdateRequired) Then           ' 前回実行時から version 番号の変更はあるか?
                .Upgrade()                      ' 前の version を引き継ぐ
                .UpdateRequired = False         ' この version 用の設定を作成
                .Save()                         '
            End If
        End With
        '
        '   フォームロケーションを復元
        '
        GP_FormAdjustLocation1(Me, My.Settings.FormLocation, False, Nothing)
        '
    End Sub

    ''' <summary>
    ''' Order matters: the table must be loaded before a command-line workbook is processed, because
    ''' GP_MakeTemplateAddin searches it. The timer defers that work until this handler has
    ''' returned.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
                                    Handles MyBase.Shown
        ' Element 0 is the program path, so a workbook argument is element 1. Any further
        ' arguments are ignored.
        Dim aryCmds() As String = Environment.GetCommandLineArgs()
        '
        '   登録内容をメインフォームにロード
        '
        GP_LoadMakeExcelData()
        '
        '   起動パラメータにブックファイル名が指定された?
        '
        If aryCmds.Length > 1 Then                                  ' 起動パラメータがある?
            ' A path that does not exist is skipped silently, and the window stays open with
            ' nothing started.
            If File.Exists(aryCmds(1)) = True Then                  ' ファイルがある?
                g_strBookFullname = aryCmds(1)                      ' エクセルファイルのフルパス名をセット
                Timer1.Start()                                      ' タイマー起動
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        g_objOmitDoubleClick.Shown = True
    End Sub
    '
    '   マクロブック収容先
    '
    Private Sub MNU_CHG_MACRO_PATH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MNU_CHG_MACRO_PATH.Click
        '
        If g_blnEnabledODC = True Then
            ' Every menu handler uses this same two-step gate. A True result from
            ' CheckDoubleClick(False) skips the action entirely.
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                Using dlgChangeMacroPath As New dlgChangeMacroPath
                    ' Modal: the handler waits here until the dialog closes, and Using disposes it
                    ' afterwards.
                    dlgChangeMacroPath.ShowDialog(Me)
                End Using
                '
            End If
        End If
        '
    End Sub
    '
    '   登録内容の変更
    '
    Private Sub MNU_EDIT_DATA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MNU_EDIT_DATA.Click
        '
        If g_blnEnabledODC = True Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                Using dlgDataListForm As New dlgDataListForm
                    dlgDataListForm.ShowDialog(Me)
                End Using
                '
            End If
        End If
        '
    End Sub
    '
    '   設定のエクスポート
    '
    Private Sub MNU_EXPORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MNU_EXPORT.Click
        '
        If g_blnEnabledODC = True Then
            ' Exports the table as it currently is in memory, not the saved settings, so changes
            ' not yet saved at closing are included.
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                GP_ExportParameters()
                '
            End If
        End If
        '
    End Sub
    '
    '   概要説明テキストを表示します。
    '
    Private Sub MNU_HELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MNU_HELP.Click
        Dim strAppPath As String
        '
        If g_blnEnabledODC = True Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                strAppPath = My.Application.Info.DirectoryPath
                '
                Try
                    '   テキストを開く
                    System.Diagnostics.Process.Start(Path.Combine(strAppPath, g_cnsDocumentFile))
                Catch Exp As Exception
                    ' Process.Start throws when the text file is missing or no program is
                    ' associated with it. The exception text is shown as a warning and nothing
                    ' else changes.
                    MessageBox2.DialogShow(Me, Exp.Message, Me.prpFormProgTitle, MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Try
                '
            End If
        End If
        '
    End Sub
    '
    '   設定のインポート
    '
    Private Sub MNU_IMPORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MNU_IMPORT.Click
        '
        If g_blnEnabledODC = True Then
            ' GP_ImportParameters asks for confirmation and validates the whole file before it
            ' replaces anything.
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                GP_ImportParameters()
                '
            End If
        End If
        '
    End Sub
    '
    '   設定初期化
    '
    Private Sub MNU_INITIALIZE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MNU_INITIALIZE.Click
        Dim strMesg As String
        '
        If g_blnEnabledODC = True Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                strMesg = "テンプレート・アドインのパラメータ登録内容を全て削除します。" & vbNewLine
                strMesg = strMesg & "(エクスポートされたデータがない場合は復旧できなくなります)" & vbNewLine
                strMesg = strMesg & vbNewLine
                strMesg = strMesg & "よろしいですね。"
                ' Closing the form runs GP_SaveMakeExcelData, which would rebuild MakeExcelData
                ' from the table still in memory while g_swNeedUpdate is True. It is cleared here
                ' with the blank value, so the blank is what stays.
                If MessageBox2.DialogShow(Me, strMesg, Me.prpFormProgTitle, MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    '
                    '   登録内容をブランクに
                    '
                    My.Settings.MakeExcelData = String.Empty
                    g_swNeedUpdate = False
                    '
                    '   終了
                    '
                    Close()
                    '
                End If
                '
            End If
        End If
        '
    End Sub
    '
    '   初期化マクロブック作成
    '
    Private Sub MNU_MAKE_MACROBOOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MNU_MAKE_MACROBOOK.Click
        Dim strAppPath As String
        '
        If g_blnEnabledODC = True Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                '   実行ファイルフォルダー取得
                '
                strAppPath = My.Application.Info.DirectoryPath
                '
                Try
                    '   マクロブックを開く
                    System.Diagnostics.Process.Start(Path.Combine(strAppPath, g_cnsDefaultMacroBook))
                Catch Exp As Exception
                    ' A missing template or a failed launch ends as a warning box. The book is
                    ' neither copied nor checked before launching.
                    MessageBox2.DialogShow(Me, Exp.Message, Me.prpFormProgTitle, MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Try
                '
            End If
        End If
        '
    End Sub
    '
    '   ショートカット作成
    '
    Private Sub MNU_MAKE_SHORTCUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MNU_MAKE_SHORTCUT.Click
        '
        If g_blnEnabledODC = True Then
            ' The True/False result of FP_MakeShortcut is not used here, because that function
            ' shows its own messages.
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                '   ショートカットの作成
                '
                FP_MakeShortcut()
                '
            End If
        End If
        '
    End Sub
    '
    ' バージョン情報
    '
    Private Sub MNU_VERSION_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles MNU_VERSION.Click
        '
        If g_blnEnabledODC = True Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) = False Then    ' 正常にクリックされた?
                '
                Using dlgShowVersion As New dlgShowVersion
                    dlgShowVersion.ShowDialog(Me)
                End Using
                '
            End If
        End If
        '
    End Sub
    '
    ' テンプレート・アドイン作成
    '
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles Timer1.Tick
        '
        Timer1.Stop()
        ' Stopping first makes each Start produce exactly one call. g_strBookFullname holds the
        ' last path stored before the tick, so a second drop before the tick replaces the first
        ' one.
        Call GP_MakeTemplateAddin(g_strBookFullname)
        '
    End Sub
    '
    '   テンプレート・アドイン作成
    '
    Private Sub GP_MakeTemplateAddin(ByVal strBookFullname As String)
        Dim strMessage As String = String.Empty
        Dim strBookname As String = Path.GetFileName(strBookFullname)
        ' Lower-casing lets a name such as Book1.XLSX pass. Template and add-in extensions such as
        ' .xltx or .xlam are refused here with a warning.
        Dim strExt As String = Path.GetExtension(strBookFullname).ToLower()
        Dim lngMax As Integer
        Dim lngIX As Integer
        '
        '   拡張子のチェック
        '
        If strExt <> ".xls" AndAlso strExt <> ".xlsm" AndAlso strExt <> ".xlsx" AndAlso strExt <> ".xlsb" Then
            '
            strMessage = "指定されたファイルはExcelワークブックではありません。" & vbNewLine
            strMessage = strMessage & strBookname
            MessageBox2.DialogShow(Me, strMessage, Me.prpFormProgTitle, MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        '
        lngMax = g_tblMakeExcelData.GetUpperBound(0)
        '
        '   登録内容の更新及び登録があるか(新規か)チェック
        '
        lngIX = 0
        ' A linear search that compares only the file name with SrcFilename, so C:\a\Book1.xlsx
        ' and D:\b\Book1.xlsx both match an entry named Book1.xlsx. With an empty table the upper
        ' bound is -1 and the loop does not run; lngIX 0 > -1 then marks the book as new.
        Do While lngIX <= lngMax
            If g_tblMakeExcelData(lngIX).SrcFilename = strBookname Then
                Exit Do
            End If
            lngIX += 1
        Loop
        '
        If lngIX > lngMax Then      ' 新規登録ならば
            '
            If FP_ShowEntryForm(Me, strBookFullname) <> 0 Then      ' 登録内容入力ダイアログを表示
                ' A non-zero result from the entry form closes this window, which runs
                ' GP_SaveMakeExcelData through FormClosed.
                Close()
            End If
            '
        Else                        ' 既存の登録更新ならば
            '
            Using dlgSelectParam As New dlgSelectParam              ' ダイアログ新規作成
                ' The path is set before ShowDialog so the dialog already has it when it loads.
                dlgSelectParam.prpBookFullname = strBookFullname    ' エクセルファイル名
                '
                With dlgSelectParam
                    .ShowDialog(Me)
                    ' A True prpReturnValue closes the main form, the same outcome as a non-zero
                    ' result from the entry form.
                    If .prpReturnValue = True Then                  ' フォーム終了する?
                        Close()
                    End If
                End With
                '
            End Using
            '
        End If
        '
    End Sub
    '
    '   登録内容をメインフォームにロード
    '
    Private Sub GP_LoadMakeExcelData()
        ' Resets the shared table, reads the two folder paths with fallbacks, then splits the
        ' stored text into records and appends each one through GP_SetExportRec. The edit and
        ' export menus are enabled only when stored text exists.
        Dim strMakeExcelData As String
        Dim aryMakeExcelData() As String
        Dim lngMax As Integer
        Dim lngIX As Integer
        '
        '   型式パラメータをメインフォームにロード
        '
        ReDim g_tblMakeExcelData(-1)                    ' 配列の再定義
        '
        '   XMLファイルから設定をロード
        '
        With My.Settings
            '
            g_strInitMacroPathname = String.Empty & .InitMacroPathname  ' 初期化マクロブックパス名
            ' String.Empty & turns a missing setting (Nothing) into an empty string, so Length is
            ' safe to read. An empty value falls back to a MakeExcelTool1MacroBook folder under
            ' Documents, which is not created here.
            If g_strInitMacroPathname.Length = 0 Then
                g_strInitMacroPathname = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "MakeExcelTool1MacroBook")
            End If
            '
            g_strExportPathname = String.Empty & My.Settings.ExportPathname    ' エクスポート・インポートパス名
            ' Same fallback pattern, but an empty value means the Documents folder itself.
            If g_strExportPathname.Length = 0 Then
                g_strExportPathname = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If
            '
            '   登録内容取得
            '
            strMakeExcelData = String.Empty & .MakeExcelData
        End With
        '
        If strMakeExcelData.Length = 0 Then                 ' 設定ブランクならば
            ' With nothing stored, the table stays empty (upper bound -1) and the two menus that
            ' need records are disabled.
            MNU_EDIT_DATA.Enabled = False                   ' 登録内容の変更メニュー使用不可にする
            MNU_EXPORT.Enabled = False                      ' 登録内容のエクスポートメニュー使用不可にする
            Exit Sub
        End If
        '
        Try
            '
            '   登録内容を１行単位に分割
            '
            aryMakeExcelData = strMakeExcelData.Split(vbCr)
        Catch Exp As Exception
            MNU_EDIT_DATA.Enabled = False                   ' 登録内容の変更メニュー使用不可にする
            MNU_EXPORT.Enabled = False                      ' 登録内容のエクスポートメニュー使用不可にする
            Exit Sub
        End Try
        '
        lngMax = aryMakeExcelData.GetUpperBound(0)
        '
        '   ファイル内容をセット
        '
        lngIX = 0
        Do While lngIX <= lngMax
            ' GP_SaveMakeExcelData joins records with vbNewLine (CR then LF), but this load splits
            ' on CR only, so every record after the first begins with LF. TrimStart removes it:
            ' "A…" CR LF "B…" splits into "A…" and LF "B…", and the second becomes "B…".
            GP_SetExportRec(aryMakeExcelData(lngIX).TrimStart())        ' 登録内容テーブルに追加
            lngIX += 1
        Loop
        '
        MNU_EDIT_DATA.Enabled = True                        ' 登録内容の変更メニュー使用可にする
        MNU_EXPORT.Enabled = True                           ' 登録内容のエクスポートメニュー使用可にする
        '
    End Sub
    '
    '   登録内容の保存
    '
    Private Sub GP_SaveMakeExcelData()
        ' Runs from FormClosed. The location and both folder paths are stored every time, but the
        ' record text is rebuilt only when g_swNeedUpdate is True, so an unchanged table keeps its
        ' stored text. This method does not call Save itself.
        Dim strWork As String
        '
        '   XMLファイルに設定をセーブ
        '
        With My.Settings
            .FormLocation = Me.Location                     ' フォームロケーション
            .InitMacroPathname = g_strInitMacroPathname     ' 初期化マクロブックパス名 
            .ExportPathname = g_strExportPathname           ' エクスポート・インポートパス名
            If g_swNeedUpdate Then                          ' 更新あればデータをセーブ
                strWork = String.Empty
                For lngIX As Integer = 0 To g_tblMakeExcelData.GetUpperBound(0)        ' 登録内容数分ループ
                    ' Length converts to Boolean as non-zero, so a separator goes before every
                    ' record except the first. With an empty table strWork stays empty, and the
                    ' next load disables the edit and export menus.
                    If strWork.Length Then
                        strWork = strWork & vbNewLine       '   改行
                    End If
                    '
                    strWork = strWork & FP_GetExportRec(lngIX)
                    '
                Next
                .MakeExcelData = strWork                    ' 登録内容を更新
            End If
        End With
        '
    End Sub
    '
    '   型式パラメータのエクスポート
    '
    Private Sub GP_ExportParameters()
        ' Asks for a .param target and remembers its folder in g_strExportPathname. It then writes
        ' one FP_GetExportRec line per table entry in UTF-8. Cancelling ends without any change.
        Dim strFilename As String
        '
        '   保存先決定
        '
        Using dlg As New SaveFileDialog
            With dlg
                .Title = "登録内容のエクスポート"
                .Filter = "パラメータファイル (*.param)|*.param"
                .InitialDirectory = g_strExportPathname
                .RestoreDirectory = True                                    ' ディレクトリを復元
                ' The default name carries the current time as yyyyMMddHHmmss, so repeated exports
                ' get distinct names unless they fall within the same second.
                .FileName = "MakeExcelTool1_" & Now.ToString("yyyyMMddHHmmss") & ".param"
                .ValidateNames = True
                .DereferenceLinks = True
                .CheckPathExists = True
                .OverwritePrompt = True
                ' Refresh and DoEvents repaint the form under the closed dialog before the file
                ' work starts.
                If .ShowDialog(Me.TopLevelControl) = System.Windows.Forms.DialogResult.OK Then
                    Me.TopLevelControl.Refresh()
                    Application.DoEvents()
                    '
                    strFilename = .FileName
                    '
                    '   エクスポートディレクトリをセーブ
                    '
                    g_strExportPathname = Path.GetDirectoryName(strFilename)
                Else
                    Me.TopLevelControl.Refresh()
                    Application.DoEvents()
                    Exit Sub
                End If
            End With
        End Using
        '
        Try
            Dim lngIX As Integer = 0
            '
            Using swFile As StreamWriter = New StreamWriter(strFilename, False, System.Text.Encoding.UTF8)
                With swFile
                    ' An empty table produces an empty file. Importing such a file is later
                    ' refused with the no-content message.
                    Do While lngIX <= g_tblMakeExcelData.GetUpperBound(0)
                        .WriteLine(FP_GetExportRec(lngIX))
                        lngIX += 1                                          ' インデックスを進める
                    Loop
                    .Close()                                                ' ファイルを閉じる
                End With
            End Using
            '
        Catch Exp As System.Exception
            Dim strMessage As String
            ' A failed write leaves the table untouched, though the chosen folder has already been
            ' kept in g_strExportPathname.
            strMessage = "登録内容のエクスポートに失敗しました。" & vbNewLine & Exp.Message
            '
            MessageBox2.DialogShow(Me, strMessage, "登録内容のエクスポート", MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
        '
    End Sub
    '
    '   型式パラメータのインポート
    '
    Private Sub GP_ImportParameters()
        ' Works in two passes over the chosen file. The first pass only validates each line and
        ' collects every problem in strErrMsg. The second pass runs only if there were no problems
        ' and at least one line, and it replaces the table. A single bad line therefore leaves the
        ' current table and settings as they were.
        Dim strMsg As String
        Dim strFilename As String
        Dim strErrMsg As String
        '
        strMsg = "登録内容のインポートを行ないます。" & vbNewLine
        strMsg = strMsg & vbNewLine
        strMsg = strMsg & "本処理を行なうと現在の設定内容は消去され、インポートした内容に置き換わります。" & vbNewLine
        strMsg = strMsg & vbNewLine
        strMsg = strMsg & "よろしいですね。"
        '
        If MessageBox2.DialogShow(Me, strMsg, "登録内容のインポート", MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        '
        strFilename = "MakeExcelTool1.param"
        '
        Using Dlg As New OpenFileDialog                                 ' ファイル選択ダイアログオープン
            With Dlg
                .Title = "登録内容のインポート"
                .Filter = "パラメータファイル (*.param)|*.param"
                .InitialDirectory = g_strExportPathname
                .RestoreDirectory = True                                ' ディレクトリを復元
                .FileName = strFilename
                .DefaultExt = "PARAM"
                .ValidateNames = True
                .DereferenceLinks = True
                .CheckPathExists = True
                .CheckFileExists = True
                .Multiselect = False
                If .ShowDialog(Me.TopLevelControl) = System.Windows.Forms.DialogResult.OK Then  ' ファイル選択
                    Me.TopLevelControl.Refresh()
                    Application.DoEvents()
                    '
                    strFilename = .FileName
                    '
                    '   インポートディレクトリをセーブ
                    '
                    g_strExportPathname = Path.GetDirectoryName(strFilename)
                Else
                    Me.TopLevelControl.Refresh()
                    Application.DoEvents()
                    Exit Sub
                End If
                '
            End With
        End Using
        '
        '   設定ファイルのインポート
        '
        Dim lngLIX As Integer = 0
        Dim strData As String
        Dim lngType As Integer
        Dim strExt As String
        Dim strItemName As String
        Dim strREC() As String
        '
        strErrMsg = String.Empty
        '
        Using srFile As StreamReader = New StreamReader(strFilename, System.Text.Encoding.UTF8)
            With srFile
                Do While .EndOfStream = False
                    ' lngLIX counts every line read, blank ones included. It is used both in the
                    ' messages and, after the loop, to detect an empty file.
                    lngLIX += 1
                    strMsg = lngLIX.ToString() & "レコード目："        ' エラーメッセージ作成用
                    ' Each line is split on tabs, and at least five fields (indexes 0 to 4) are
                    ' required. A blank line yields one field and is reported as an error rather
                    ' than skipped.
                    strREC = .ReadLine().Split(vbTab)
                    '
                    If strREC.GetUpperBound(0) < 4 Then
                        GP_AppendMessage(strErrMsg, strMsg & "レコード項目数不正")
                        Continue Do
                    End If
                    '
                    strItemName = "ワークブックファイル名"
                    strData = strREC(0)
                    If strData.Length = 0 Then
                        GP_AppendMessage(strErrMsg, strMsg & strItemName & "がブランク")
                    Else
                        Try
                            ' Path.GetExtension can throw for characters it rejects. That case is
                            ' reported as an invalid entry instead of ending the import.
                            strExt = Path.GetExtension(strData)
                            Select Case strExt
                                ' The extension is compared as written, without lower-casing.
                                Case ".xls", ".xlsx", ".xlsm", ".xlsb"      ' エクセルファイル
                                Case Else
                                    GP_AppendMessage(strErrMsg, strMsg & strItemName & "がタイプ不一致(" & strData & ")")
                            End Select
                        Catch Exp As Exception
                            GP_AppendMessage(strErrMsg, strMsg & strItemName & "が不正(" & strData & ")")
                        End Try
                    End If
                    '
                    lngType = 0
                    strData = strREC(1)
                    ' Only the exact strings 0, 1 and 2 are accepted. Otherwise lngType stays 0,
                    ' so the next field is still checked, as a template name.
                    If strData <> "0" AndAlso _
                       strData <> "1" AndAlso _
                       strData <> "2" Then
                        GP_AppendMessage(strErrMsg, strMsg & "処理タイプが範囲外(" & strData & ")")
                    Else
                        lngType = Integer.Parse(strData)
                    End If
                    '
                    strItemName = g_tblDstTypeJ(lngType) & "ファイル名"
                    ' The extension expected for field 2 depends on the type: 1 wants .xla, .xlam
                    ' or .hox; 2 wants a workbook extension; 0 wants .xlt, .xltx or .xltm. For
                    ' example, type 1 with Addin.xlam passes, while type 0 with Book.xlsx is a
                    ' mismatch.
                    strData = strREC(2)
                    If strData.Length = 0 Then
                        GP_AppendMessage(strErrMsg, strMsg & strItemName & "がブランク")
                    Else
                        Try
                            strExt = Path.GetExtension(strData)
                            If lngType = 1 Then     ' アドオンならば
                                Select Case strExt
                                    Case ".xla", ".xlam", ".hox"        ' アドオン
                                    Case Else
                                        GP_AppendMessage(strErrMsg, strMsg & strItemName & "がタイプ不一致(" & strData & ")")
                                End Select
                            ElseIf lngType = 2 Then     ' エクセルならば
                                Select Case strExt
                                    Case ".xls", ".xlsx", ".xlsm", ".xlsb"      ' エクセルファイル
                                    Case Else
                                        GP_AppendMessage(strErrMsg, strMsg & strItemName & "がタイプ不一致(" & strData & ")")
                                End Select
                            Else
                                Select Case strExt
                                    Case ".xlt", ".xltx", ".xltm"               ' エクセルテンプレートファイル
                                    Case Else
                                        GP_AppendMessage(strErrMsg, strMsg & strItemName & "がタイプ不一致(" & strData & ")")
                                End Select
                            End If
                        Catch Exp As Exception
                            GP_AppendMessage(strErrMsg, strMsg & strItemName & "が不正(" & strData & ")")
                        End Try
                    End If
                    '
                    strData = strREC(4)
                    ' Field 4 is optional; when present it must have a workbook or add-in
                    ' extension from this list. Field 3, the password, is not checked at all.
                    If strData.Length Then
                        strItemName = "初期化マクロブックファイル名"
                        Try
                            strExt = Path.GetExtension(strData)
                            Select Case strExt
                                Case ".xls", ".xlsm", ".xla", ".xlam", ".xlsb"
                                                                    ' エクセルファイル、マクロファイル
                                Case Else
                                    GP_AppendMessage(strErrMsg, strMsg & strItemName & "がタイプ不一致(" & strData & ")")
                            End Select
                        Catch Exp As Exception
                            GP_AppendMessage(strErrMsg, strMsg & strItemName & "が不正(" & strData & ")")
                        End Try
                    End If
                    ' Field 5, the timestamp, must read as a date here, as the load reads it; a
                    ' blank or missing one is filled at load.
                    If strREC.GetUpperBound(0) >= 5 AndAlso strREC(5).Length <> 0 AndAlso Date.TryParse(strREC(5), Nothing) = False Then
                        GP_AppendMessage(strErrMsg, strMsg & "タイムスタンプが不正(" & strREC(5) & ")")
                    End If
                    '
                Loop
                .Close()
                '
            End With
        End Using
        '
        If strErrMsg.Length Then
            ' All collected problems appear in one box, and the import stops before the table is
            ' touched.
            MessageBox2.DialogShow(Me, strErrMsg, "登録内容のインポート", MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        '
        If lngLIX = 0 Then
            ' Reached only for a file with no lines at all, since a blank line already fails the
            ' field count.
            strErrMsg = "指定ファイルには内容が登録されていません。"
            MessageBox2.DialogShow(Me, strErrMsg, "登録内容のインポート", MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        '
        '   メインフォームにロード
        '
        ReDim g_tblMakeExcelData(-1)                    ' 配列の再定義
        '
        Using srFile As StreamReader = New StreamReader(strFilename, System.Text.Encoding.UTF8)
            ' The file is read a second time. Because the table was reset just above, it ends up
            ' holding only the imported records, in file order.
            With srFile
                Do While .EndOfStream = False
                    ' Lines go in untrimmed here, unlike the settings load, because ReadLine
                    ' already removes the line ending.
                    GP_SetExportRec(.ReadLine)                      ' 登録内容テーブルに追加
                Loop
                .Close()
                '
            End With
        End Using
        '
        '   登録内容の更新ON
        '
        g_swNeedUpdate = True
        '
        MNU_EDIT_DATA.Enabled = True                        ' 登録内容の変更メニュー使用可にする
        ' g_swNeedUpdate set just above means the imported table replaces the stored text when the
        ' form closes. Until then the imported data exists only in memory.
        MNU_EXPORT.Enabled = True                           ' 登録内容のエクスポートメニュー使用可にする
        '
    End Sub
    '
    '   エクスポート用レコード文字列取得
    '
    Private Function FP_GetExportRec(ByVal IX As Integer) As String
        ' Builds one record of nine fields, each followed by a tab, in the order GP_SetExportRec
        ' and the import check read them: source name, type, target name, password, init book,
        ' timestamp, second password, read-only flag, reference style. Because of the trailing
        ' tab, splitting the result gives ten pieces, the last one empty.
        Dim strREC As String
        Dim typParams = g_tblMakeExcelData(IX)
        '
        strREC = typParams.SrcFilename & vbTab                          ' ワークブックファイル名
        strREC = strREC & typParams.DstType.ToString & vbTab            ' 処理タイプ
        '
        strREC = strREC & typParams.DstFilename & vbTab                 ' 収容ファイル名
        strREC = strREC & typParams.DstPassword & vbTab                 ' 収容ファイルパスワード
        strREC = strREC & typParams.InitFilename & vbTab                ' 初期化マクロブックファイル名
        ' Written in the current culture's format, the same one Date.Parse and Date.TryParse use
        ' when reading it back.
        strREC = strREC & typParams.UpdateTime.ToString() & vbTab       ' タイムスタンプ
        strREC = strREC & typParams.DstPassword2 & vbTab                ' 収容ファイル修正パスワード
        If typParams.DstReadOnly Then                                   ' 収容先ファイル読み取り専用か(TRUE=読み取り専用)
            ' Read-only is stored as TRUE or as an empty field.
            strREC = strREC & "TRUE" & vbTab
        Else
            strREC = strREC & vbTab
        End If
        strREC = strREC & typParams.ReferenceStyle.ToString & vbTab     ' 変換後参照方式(0=変更しない, 1=A1形式, 2=R1C1形式)
        '
        FP_GetExportRec = strREC
        '
    End Function
    '
    '   エクスポート用文字列をレコードにする
    '
    Private Sub GP_SetExportRec(ByVal strREC As String)
        ' Appends one entry. Length is the next free index, and ReDim Preserve grows the array by
        ' one while keeping earlier entries. For example, with three entries, index 3 is filled
        ' and the upper bound becomes 3.
        Dim lngIX As Integer
        Dim aryREC() As String
        '
        lngIX = g_tblMakeExcelData.Length
        ReDim Preserve g_tblMakeExcelData(lngIX)
        aryREC = strREC.Split(vbTab)
        ' A record may end after field 4 (the import checks no more); the missing fields read as
        ' empty.
        If aryREC.GetUpperBound(0) < 7 Then ReDim Preserve aryREC(7)
        With g_tblMakeExcelData(lngIX)
            .SrcFilename = aryREC(0)
            ' For imported lines, the validation pass has already limited this field to 0, 1 or 2.
            .DstType = Integer.Parse(aryREC(1))
            '
            .DstFilename = aryREC(2)
            .DstPassword = String.Empty & aryREC(3)
            .InitFilename = String.Empty & aryREC(4)
            ' An empty timestamp is replaced with the current time and sets g_swNeedUpdate, so the
            ' filled-in time is written back at closing.
            If (String.Empty & aryREC(5)).Length Then
                .UpdateTime = Date.Parse(aryREC(5))         ' タイムスタンプ
            Else
                .UpdateTime = Now                           ' タイムスタンプ
                g_swNeedUpdate = True
            End If
            .DstPassword2 = String.Empty & aryREC(6)
            ' Only the exact text TRUE sets the flag; anything else, including an empty field,
            ' gives False.
            .DstReadOnly = (String.Empty & aryREC(7)) = "TRUE"
            ' Records with fewer than nine fields leave the reference style unchanged (0). Prefixing
            ' "0" turns an empty field into "0": "" gives 0 and "1" gives "01", which is 1. A value
            ' that cannot be parsed falls back to 0.
            If aryREC.GetUpperBound(0) < 8 Then
                .ReferenceStyle = Ekind_ReferenceStyle.RefN
            ElseIf Integer.TryParse("0" & aryREC(8), .ReferenceStyle) = False Then   ' 変換後参照方式(0=変更しない, 1=A1形式, 2=R1C1形式)
                .ReferenceStyle = Ekind_ReferenceStyle.RefN
            End If
        End With
        '
    End Sub
    '
    ' ドラッグされてもデフォルトでは実行モジュールについているアイコンが張られる。カスタムのアイコンを張る場合、
    ' ドラッグ先のフォルダ上にショートカットを作ってもらうしかない。
    '   デスクトップにショートカットを作成
    '
    Private Function FP_MakeShortcut() As Boolean
        ' Creates a .lnk named after prpFormProgTitle on the desktop through the Windows Script
        ' Host COM object, pointing at this executable and its first icon. It returns True when
        ' the shortcut already exists or was saved, and False only after an exception.
        Dim strShortcutFullname As String               ' ショートカットフルパス名
        Dim strMessage As String                        ' メッセージ
        '
        '   デスクトップにショートカットを作成
        '
        strShortcutFullname = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, Me.prpFormProgTitle & ".lnk")
        '
        Dim shortcut As IWshRuntimeLibrary.IWshShortcut
        Dim strExePath As String
        '
        strExePath = Application.ExecutablePath
        '
        Try
            ' An existing shortcut is never overwritten; it has to be deleted by hand first.
            If File.Exists(strShortcutFullname) = True Then
                '
                '   既にショートカットが有れば作成せず
                '
                strMessage = "既にデスクトップのショートカットの作成されています。" & vbNewLine
                strMessage = strMessage & "再作成の場合は手動で削除してから本メニューを実行して下さい。"
                MessageBox2.DialogShow(Me, strMessage, Me.prpFormProgTitle, MessageBoxButtons.OK, _
                                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return True
                '
            End If
            '
            With New IWshRuntimeLibrary.WshShell
                ' The WshShell instance only creates the shortcut object. The properties set below
                ' take effect only when Save is called.
                shortcut = CType(.CreateShortcut(strShortcutFullname), IWshRuntimeLibrary.IWshShortcut)
            End With
            '
            With shortcut
                .TargetPath = strExePath                            ' プログラムのパス
                .WorkingDirectory = Application.StartupPath         ' 作業フォルダ
                ' In Windows Script Host, 1 means a normal window.
                .WindowStyle = 1                                    ' ウィンドウサイズは標準
                .Description = My.Application.Info.Description      ' プログラムの説明
                ' The ",0" suffix selects the first icon resource in the executable.
                .IconLocation = Application.ExecutablePath + ",0"   ' アイコンがある位置
                .Save()
            End With
            System.Threading.Thread.Sleep(500)
            System.Windows.Forms.Application.DoEvents()
            ' Releasing explicitly drops the COM reference now instead of leaving it to garbage
            ' collection.
            If Marshal.IsComObject(shortcut) Then Marshal.ReleaseComObject(shortcut)
            '
        Catch Exp As System.Exception
            strMessage = "デスクトップのショートカットの作成に失敗しました。" & vbNewLine & vbNewLine
            strMessage = strMessage & Exp.Message
            MessageBox2.DialogShow(Me, strMessage, Me.prpFormProgTitle, MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
        '
        Return True
        '
    End Function
    '
    Friend WriteOnly Property prpBookFullname() As String
        Set(ByVal value As String)
            ' Accepts only workbook extensions, after lower-casing; any other value, including a
            ' template or add-in, is ignored without a message. Unlike the drop and command-line
            ' paths, existence is not checked here.
            Select Case Path.GetExtension(value).ToLower()
                Case ".xls", ".xlsx", ".xlsm", ".xlsb"      ' エクセルファイル
                    g_strBookFullname = value               ' エクセルファイルのフルパス名をセット
                    Timer1.Start()                          ' タイマー起動
                    System.Windows.Forms.Application.DoEvents()
            End Select
        End Set
    End Property

    Public ReadOnly Property prpFormProgTitle() As String
        Get
            ' Also used as the title of most message boxes and as the file name of the desktop
            ' shortcut.
            Return "Excelテンプレート・アドイン作成"
        End Get
    End Property
    '
End Class
