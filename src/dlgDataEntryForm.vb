' Edits one entry of the shared table modMakeExcelTool1.g_tblMakeExcelData, which describes how a
' template, add-in or workbook is made from a source book, and can also make that file. The caller
' sets prpTblIx (a row, or a negative value for a new entry) and prpBookFullname before showing
' the form. Form_Shown then either loads that row into the controls through GP_ShowForm or empties
' them through GP_ClearForm. OK runs GP_OK_Click: FP_CheckForm validates, GP_MakeCreateFileTable
' packs the controls into one record, FP_ShowCommitMSG asks for confirmation,
' FP_MakeTemplateAddinS may build the file, and the record is written back with g_swNeedUpdate
' set. The delete menu removes the row instead, and both paths leave the outcome in prpUpdateMode.
Option Strict On

Friend Class dlgDataEntryForm

    ''' <summary>
    ''' Only the first character is used; GP_SetPasswordChar converts the string to Char when
    ''' masking is on.
    ''' </summary>
    Private g_cnsPasswordChar As String = "●"                 '*** パスワードを隠す文字

    ''' <summary>
    ''' Created in the constructor. Each guarded handler asks its CheckDoubleClick before acting,
    ''' GP_OK_Click and MNU_DELETE_Click set OmitDoubleClick to True before committing work, and
    ''' Form_Shown sets Shown to True.
    ''' </summary>
    Private g_objOmitDoubleClick As clsOmitDoubleClick2     ' {クラス} ダブルクリック省略制御
    ''' <summary>
    ''' Passed to the clsOmitDoubleClick2 constructor. The button, menu, password and type-option
    ''' handlers do nothing at all while this is False.
    ''' </summary>
    Private g_blnEnabledODC As Boolean = False              ' {変数} ダブルクリック省略制御が有効なら True
    ''' <summary>
    ''' Built with g_objOmitDoubleClick, so it has to be created after it. Form_Shown resets
    ''' FatalError and sets NotUpdate to False once the controls are filled, NotUpdate is set to
    ''' False again before a successful close, and GP_OK_Click reads it to reject an unchanged edit.
    ''' </summary>
    Private g_clsNotUpdate As clsCheckNotUpdate3            ' {クラス} フォームを閉じようとしたときにデータオブジェクトの更新が必要か確認するクラス
    ''' <summary>
    ''' Measured once in Form_Load from TXT_SRC_FILENAME. GP_SetFilenameToTextbox compares a name's
    ''' byte count against it to decide whether the full name also goes into a tooltip. Until
    ''' Form_Load sets it, it is 0, so any non-empty name would get a tooltip.
    ''' </summary>
    Private g_intDispFileNameBytes As Int32 = 0             ' {変数} 変更前のファイル名を画面表示するときの表示バイト数
    ''' <summary>
    ''' A negative value, the default, means a new entry; 0 or more is the row of
    ''' modMakeExcelTool1.g_tblMakeExcelData being edited or deleted. Form_Shown, GP_OK_Click,
    ''' GP_SetDefaultFilename and MNU_DELETE_Click all branch on it.
    ''' </summary>
    Private g_tblIx As Int32 = -1                           ' {変数} データテーブルインデックス
    ''' <summary>
    ''' Its .Length is read in GP_OK_Click and GP_MakeCreateFileTable, so it is expected to be set,
    ''' possibly to an empty string, before OK is pressed. When it is empty, no file is created and
    ''' the source name is taken from TXT_SRC_FILENAME.
    ''' </summary>
    Private g_strBookFullname As String                     ' {変数} 操作対象のブックのフルパス名
    ''' <summary>
    ''' Reset to 0 in Form_Shown and changed only just before the form closes after a table write or
    ''' a delete, so a caller that reads prpUpdateMode after Cancel gets 0.
    ''' </summary>
    Private g_intUpdateMode As Int32 = 0                    ' {変数} アップデートモード　0:初期値  1:登録のみ(新規追加)  2:登録のみ(既存修正)  9:削除

    ' *************************************************************************************
    '   プロパティ
    ' *************************************************************************************

    '-----------------------------------------------------------------------------------------
    ' {プロパティ設定関数} データテーブルインデックス
    '
    '   [引数]  Int32
    '-----------------------------------------------------------------------------------------
    Friend WriteOnly Property prpTblIx() As Int32
        Set(ByVal Value As Int32)
            ' Must be set before the form is shown, because Form_Shown branches on it to load a
            ' row or clear the controls.
            g_tblIx = Value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------
    ' {プロパティ設定関数} 操作対象のブックのフルパス名
    '
    '   [引数]  String
    '-----------------------------------------------------------------------------------------
    Friend WriteOnly Property prpBookFullname() As String
        Set(ByVal Value As String)
            ' The full path supplies the source name shown for a new entry, the extension and base
            ' name that GP_SetDefaultFilename derives from, and the source name that FP_CheckForm
            ' compares against.
            g_strBookFullname = Value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------
    ' {プロパティ取得関数} アップデートモード
    '
    '   [戻り値]  -
    '-----------------------------------------------------------------------------------------
    Friend ReadOnly Property prpUpdateMode() As Int32
        Get
            ' After close it is 0 when nothing was written, 1 after a new row was appended,
            ' eUPDATE_MODE.Henkou after an existing row was overwritten, and eUPDATE_MODE.Delete
            ' after the row was removed.
            Return g_intUpdateMode
        End Get
    End Property

    '-----------------------------------------------------------------------------------------
    ' {プロパティ取得関数} Formタイトル
    '
    '   [戻り値]  -
    '-----------------------------------------------------------------------------------------
    Public ReadOnly Property prpFormProgTitle() As String
        Get
            ' Used as the caption of every message box this form shows.
            Return "Excelテンプレート・アドイン作成"
        End Get
    End Property

    ' *************************************************************************************
    '  Form のイベント
    ' *************************************************************************************

    '-----------------------------------------------------------------------------------------
    ' コンストラクタ
    ' 
    '-----------------------------------------------------------------------------------------
    Friend Sub New()

        InitializeComponent()

        ' The helper objects and DPI scaling are skipped in the designer. At run time the order
        ' matters, because clsCheckNotUpdate3 is handed the already built g_objOmitDoubleClick.
        If Not Me.DesignMode Then
            ' 実行時にのみ有効とする必要がある処理を記述

            g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, True, g_blnEnabledODC)
            g_clsNotUpdate = New clsCheckNotUpdate3(Me, g_objOmitDoubleClick, Nothing)

            ' フォームのサイズ/位置を調整
            modFormDpiMgr1.GP_AdjustFormSizeByDpi(Me)
        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} ドラッグ＆ドロップ ドロップ    TextBox : TXT_DST_FILENAMEの上ではない
    ' 
    '   [引数]      イベント                Object
    '               イベント_カーソル情報    DragEventArgs
    '   [戻り値]    なし                    -
    '-----------------------------------------------------------------------------------------
    Private Sub Form_DragDrop(ByVal sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop

        ' A drop on the form itself, outside TXT_DST_FILENAME (which has its own handlers), fills
        ' TXT_MACRO_FILENAME. Only the first dropped path that is an existing file is used;
        ' directories fail File.Exists and are passed over.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' ドラッグされているのがファイルの場合

            Dim strInitMacroPathnameAsUNC As String = FP_ChangeNWDriveToUNCPath(modMakeExcelTool1.g_strInitMacroPathname)
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For Each file In files
                ' すべてのファイル

                ' # ディレクトリは処理しない
                If System.IO.File.Exists(file) Then
                    ' 実在するファイル

                    ' ファイルのパスを得る
                    Dim dirname As String
                    Dim dirnameAsUNC As String

                    dirname = System.IO.Path.GetDirectoryName(file)
                    ' The dropped file's folder is converted as well as the macro folder, so a
                    ' mapped drive letter and its UNC share match whichever form each side is
                    ' written in.
                    dirnameAsUNC = FP_ChangeNWDriveToUNCPath(dirname)

                    ' Case-insensitive match against the macro folder in either its raw or UNC
                    ' form. A match stores only the file name, the same form
                    ' TXT_MACRO_FILENAME_DoubleClick resolves against that folder; any other
                    ' location stores the full path. Example: with Z:\macros mapped to
                    ' \\host\share\macros, dropping \\host\share\macros\init.xlsm stores
                    ' init.xlsm.
                    If dirname.ToUpper = modMakeExcelTool1.g_strInitMacroPathname.ToUpper OrElse dirnameAsUNC.ToUpper = strInitMacroPathnameAsUNC.ToUpper Then
                        ' フォルダが初期化マクロブック用のフォルダ

                        GP_SetFilenameToTextbox(TXT_MACRO_FILENAME, System.IO.Path.GetFileName(file))

                    Else
                        ' 初期化マクロブックと異なるフォルダ

                        GP_SetFilenameToTextbox(TXT_MACRO_FILENAME, file)

                    End If

                    ' Stops at the first usable file; any later files in a multi-file drop are
                    ' ignored.
                    Exit For

                End If

            Next

            ' ◆ フォーカス処理実施 ############################
            Try
                ' Activates the window whose title is this form's caption, so focus comes back
                ' here after the drop. A failure is swallowed and the name already set stays.
                AppActivate(Me.Text)

            Catch ex As Exception

            End Try
            '#################################################

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} ドラッグ＆ドロップ ドラッグ(カーソルが Form に入った)
    ' 
    '   [引数]      イベント                Object
    '               イベント_カーソル情報    DragEventArgs
    '   [戻り値]    なし                    -
    '-----------------------------------------------------------------------------------------
    Private Sub Form_DragEnter(ByVal sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter

        ' Accepts only file drops and shows the copy cursor for them; anything else is refused
        ' over the form.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} 起動時
    ' 
    '   [引数]      イベント    Object
    '               -           EventArgs
    '   [戻り値]    なし        -
    '-----------------------------------------------------------------------------------------
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' 各種プロパティのセット
        GP_SetPasswordChar()                                                ' 「パスワードを隠す」なら「●」
        ' Runs before Form_Shown, and that order matters: FP_GetLengthShowable overwrites and then
        ' clears TXT_SRC_FILENAME, so the measurement has to happen before GP_ShowForm or
        ' GP_ClearForm puts a name there. The password mask is applied here from the initial state
        ' of CHK_PASSWORD.
        g_intDispFileNameBytes = FP_GetLengthShowable(TXT_SRC_FILENAME)     ' 変更前のファイル名を画面表示するときの表示バイト数

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} オープン後
    ' 
    '   [引数]      イベント    Object
    '               -           EventArgs
    '   [戻り値]    なし        -
    '-----------------------------------------------------------------------------------------
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' フォームのオープン後処理
        g_clsNotUpdate.FatalError = False               ' [クラス]フォームを閉じようとしたときにデータオブジェクトの更新が必要か確認するクラス
        g_intUpdateMode = 0                             ' [変数]アップデートモード　0:初期値  1:登録のみ(新規追加)  2:登録のみ(既存修正)  9:削除

        ' A row index loads that row and locks the mode to register-only; otherwise the controls
        ' are cleared for a new entry. GP_ChangeButtonName runs afterwards, so BTN_OK's label
        ' matches whichever mode option ended up checked.
        If g_tblIx >= 0 Then
            ' 変更

            ' フォームの内容を表示
            GP_ShowForm()

        Else
            ' 新規追加

            ' フォームの内容のクリア
            GP_ClearForm()

        End If

        ' ボタンの内容を変更
        GP_ChangeButtonName()

        ' 「データオブジェクトの更新が必要かチェック」機能の有効化
        g_clsNotUpdate.NotUpdate = False

        ' ダブルクリック閉塞処理を再設定
        g_objOmitDoubleClick.Shown = True

    End Sub

    ' ============================================================================
    '  ボタンのイベント
    ' ============================================================================

    '-----------------------------------------------------------------------------------------
    ' {イベント処理}  キャンセル
    '-----------------------------------------------------------------------------------------
    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click

        ' Like every handler guarded this way, this acts only while g_blnEnabledODC is True, and a
        ' click judged to be part of a double click does nothing. Cancel closes without touching
        ' the table, so g_intUpdateMode stays 0.
        If g_blnEnabledODC Then  ' ダブルクリックによるクリック省略
            If g_objOmitDoubleClick.CheckDoubleClick(True) Then
                ' ダブルクリック発生時

                ' なにもしない

            Else
                ' ダブルクリック発生でない時

                ' フォームを閉じる
                Me.Close()

            End If

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理}  ＯＫ
    '-----------------------------------------------------------------------------------------
    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        If g_blnEnabledODC Then  ' ダブルクリックによるクリック省略
            If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                ' ダブルクリック発生時

                ' なにもしない

            Else
                ' ダブルクリック発生でない時

                '----------------------------------------------------------
                '  関数「GP_OK_Click」の前に制御を[BTN_OK]に移す
                '  (各種イベント処理関連のチェックを行うため)
                '----------------------------------------------------------
                BTN_OK.Focus()  ' [BTN_OK]に制御を移す
                ' Moving focus raises the Leave and validation events of the control that had
                ' focus. DoEvents lets them finish now, so GP_OK_Click reads the values they leave
                ' behind.
                Application.DoEvents()  ' ただちに処理実行

                GP_OK_Click()

            End If

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理}  マスクしない
    '-----------------------------------------------------------------------------------------
    Private Sub CHK_PASSWORD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_PASSWORD.CheckedChanged

        ' Reapplies the mask to both password boxes each time the box is ticked or cleared.
        If g_blnEnabledODC Then  ' ダブルクリックによるクリック省略
            If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                ' ダブルクリック発生時

                ' なにもしない

            Else
                ' ダブルクリック発生でない時

                ' パスワードを隠す文字をセット
                GP_SetPasswordChar()

            End If

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} アドイン
    '-----------------------------------------------------------------------------------------
    Private Sub OPT_ADDIN_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_ADDIN.CheckedChanged

        ' CheckedChanged fires both when an option gains its check and when it loses it. Acting
        ' only on the gain means switching between types runs GP_SetDefaultFilename once, for the
        ' newly chosen type.
        If OPT_ADDIN.Checked Then
            If g_blnEnabledODC Then  ' ダブルクリックによるクリック省略
                If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                    ' ダブルクリック発生時

                    ' なにもしない

                Else
                    ' ダブルクリック発生でない時

                    '------------------------------------------------------------------------------
                    ' 初期状態で「作成先ファイル」にファイル名を設定
                    '------------------------------------------------------------------------------
                    GP_SetDefaultFilename()

                End If

            End If

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} 登録モード　パラメータの登録のみ
    '-----------------------------------------------------------------------------------------
    Private Sub OPT_MAKE_MODE2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_MAKE_MODE2.CheckedChanged

        ' ボタンの内容を変更
        GP_ChangeButtonName()

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} テンプレート
    '-----------------------------------------------------------------------------------------
    Private Sub OPT_TEMPLATE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_TEMPLATE.CheckedChanged

        ' Same pattern as OPT_ADDIN: only the newly checked type proposes a default destination
        ' name.
        If OPT_TEMPLATE.Checked Then
            If g_blnEnabledODC Then  ' ダブルクリックによるクリック省略
                If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                    ' ダブルクリック発生時

                    ' なにもしない

                Else
                    ' ダブルクリック発生でない時

                    '------------------------------------------------------------------------------
                    ' 初期状態で「作成先ファイル」にファイル名を設定
                    '------------------------------------------------------------------------------
                    GP_SetDefaultFilename()

                End If

            End If

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} ワークブック
    '-----------------------------------------------------------------------------------------
    Private Sub OPT_WORKBOOK_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_WORKBOOK.CheckedChanged

        ' Same pattern again; for a workbook the proposed name keeps the source extension.
        If OPT_WORKBOOK.Checked Then
            If g_blnEnabledODC Then  ' ダブルクリックによるクリック省略
                If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                    ' ダブルクリック発生時

                    ' なにもしない

                Else
                    ' ダブルクリック発生でない時

                    '------------------------------------------------------------------------------
                    ' 初期状態で「作成先ファイル」にファイル名を設定
                    '------------------------------------------------------------------------------
                    GP_SetDefaultFilename()

                End If

            End If

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} ドラッグ＆ドロップ ドロップ  TextBox : TXT_DST_FILENAME
    ' 
    '   [引数]      イベント                Object
    '               イベント_カーソル情報    DragEventArgs
    '   [戻り値]    なし                    -
    '-----------------------------------------------------------------------------------------
    Private Sub TXT_DST_FILENAME_DragDrop(ByVal sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TXT_DST_FILENAME.DragDrop

        ' A drop on TXT_DST_FILENAME keeps only the name of the first existing file. The
        ' destination folder is never taken from the drop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' ドラッグされているのがファイルの場合

            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For Each file In files
                ' すべてのファイル

                ' # ディレクトリは処理しない
                If System.IO.File.Exists(file) Then
                    ' 実在するファイル

                    ' ファイルの名前を得る
                    Dim filename As String

                    filename = System.IO.Path.GetFileName(file)

                    GP_SetFilenameToTextbox(TXT_DST_FILENAME, filename)

                    ' Only the first existing file is used, as in Form_DragDrop.
                    Exit For

                End If

            Next

            ' ◆ フォーカス処理実施 ############################
            Try
                AppActivate(Me.Text)

            Catch ex As Exception

            End Try
            '#################################################

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} ドラッグ＆ドロップ ドラッグ(カーソルが TextBox : TXT_DST_FILENAME に入った)
    ' 
    '   [引数]      イベント                 Object
    '               イベント_カーソル情報     DragEventArgs
    '   [戻り値]    なし                    -
    '-----------------------------------------------------------------------------------------
    Private Sub TXT_DST_FILENAME_DragEnter(ByVal sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TXT_DST_FILENAME.DragEnter

        ' Unlike Form_DragEnter, non-file data leaves the effect as it arrived instead of setting
        ' None.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {イベント処理} ダブルクリック
    '-----------------------------------------------------------------------------------------
    Private Sub TXT_MACRO_FILENAME_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_MACRO_FILENAME.DoubleClick

        ' Double-clicking opens a file picker preset from the current text. When the box is blank,
        ' both preset values stay empty.
        Dim dirname As String = String.Empty
        Dim filename As String = String.Empty

        If TXT_MACRO_FILENAME.Text.Trim.Length <> 0 Then
            ' 初期化マクロブック のファイル名が設定されている

            Dim strFilename As String

            strFilename = TXT_MACRO_FILENAME.Text.Trim

            ' An absolute path is either UNC (it starts with \\) or drive-rooted (its second and
            ' third characters are ":\"). The Length > 3 test keeps Substring in range and
            ' requires something after the root. Example: C:\m\init.xlsm gives folder C:\m and
            ' name init.xlsm.
            If strFilename.StartsWith("\\") OrElse (strFilename.Length > 3 AndAlso strFilename.Substring(1, 2) = ":\") Then

                Dim fi As New System.IO.FileInfo(strFilename)

                dirname = fi.DirectoryName
                filename = fi.Name

            Else

                ' A bare name is taken as relative to the macro folder in its UNC form, so
                ' init.xlsm opens that folder with init.xlsm preselected.
                dirname = FP_ChangeNWDriveToUNCPath(modMakeExcelTool1.g_strInitMacroPathname)
                filename = strFilename

            End If

        End If

        ' ファイルダイアログのインスタンスを作成
        Using ofDialog As New OpenFileDialog

            With ofDialog

                .Title = "初期化マクロブックの指定"                                 ' ファイル選択ダイアログのタイトル
                .Filter = "マクロ有効ブック (*.xls;*.xlsm;*.xlsb)|*.xls;*.xlsm;*.xlsb"  ' 検索ファイルフィルター
                .InitialDirectory = dirname                                         ' 最初に表示するフォルダを指定
                .RestoreDirectory = True                                            ' ボックスを閉じる前に現在のディレクトリを復元するようにする
                .FileName = filename                                                ' 初期表示ファイル名
                .DefaultExt = "XLSM"                                                ' 既定の拡張子
                .ValidateNames = True                                               ' 有効なファイル名のみを受け付ける (既定値も True)
                .DereferenceLinks = True                                            ' .LNK ファイルが選択されたら、その参照先を返す (既定値も True)
                .CheckPathExists = True                                             ' 存在しないパス名を指定した場合には、警告を表示する (既定値も True)
                .CheckFileExists = True                                             ' 存在しないファイル名を指定した場合には、警告を表示する (既定値も True)
                .Multiselect = False                                                ' 複数のファイルを選択できないようにする (既定値も False)

                ' ダイアログを表示(Dialogオープン)
                Dim result As DialogResult = .ShowDialog(Me)

                ' フォームの再描画
                Me.Refresh()

                ' 選択したファイル名を取得
                If result = Windows.Forms.DialogResult.OK Then

                    Dim fi As New System.IO.FileInfo(.FileName)

                    ' A file chosen from the initialising macro folder is stored by name only,
                    ' as Form_DragDrop stores it. The comparison is exact and uses the UNC form of
                    ' the folder.
                    If fi.DirectoryName = FP_ChangeNWDriveToUNCPath(modMakeExcelTool1.g_strInitMacroPathname) Then
                        ' フォルダが初期化マクロブック用のフォルダ

                        GP_SetFilenameToTextbox(TXT_MACRO_FILENAME, System.IO.Path.GetFileName(.FileName))

                    Else
                        ' 初期化マクロブックと異なるフォルダ

                        GP_SetFilenameToTextbox(TXT_MACRO_FILENAME, .FileName)

                    End If

                End If

            End With

        End Using

    End Sub

    ' ****************************************
    '  メニューのイベント
    ' ****************************************

    '-----------------------------------------------------------------------------------------
    ' {イベント処理}  削除
    '-----------------------------------------------------------------------------------------
    Private Sub MNU_DELETE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNU_DELETE.Click

        ' The menu is made visible only by GP_ShowForm, so g_tblIx is an existing row whenever
        ' this runs. The confirmation's default button is Yes.
        If g_blnEnabledODC Then  ' ダブルクリックによるクリック省略
            If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                ' ダブルクリック発生時

                ' なにもしない

            Else
                ' ダブルクリック発生でない時

                Dim strMsg As String

                ' # メッセージを作成
                strMsg = "表示されている内容を削除します。" & vbCrLf & vbCrLf
                strMsg &= "よろしいですね。"

                ' # 確認
                If MessageBox2.DialogShow(Me, strMsg, prpFormProgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
                    ' Cancel

                Else

                    ' フォームのボタンをロック
                    g_objOmitDoubleClick.OmitDoubleClick = True

                    ' The new table is one row shorter: using -1 + upper bound as its upper bound
                    ' gives exactly GetUpperBound(0) elements. Example: 3 rows (upper bound 2)
                    ' become an array of 2 elements.
                    Dim tblMakeExcelData(-1 + modMakeExcelTool1.g_tblMakeExcelData.GetUpperBound(0)) As modMakeExcelTool1.g_typMakeExcelData
                    Dim intIx As Int32 = 0
                    ' Index of the last slot written in the new table; it starts one before 0.
                    Dim intDstIx As Int32 = -1

                    ' # データテーブルの作成
                    '   (データの削除処理)
                    Do Until intIx > modMakeExcelTool1.g_tblMakeExcelData.GetUpperBound(0)
                        ' Copies every row except g_tblIx and keeps their order. Example: with
                        ' rows 0, 1, 2 and g_tblIx = 1, source rows 0 and 2 land in slots 0 and 1.
                        If intIx <> g_tblIx Then
                            intDstIx += 1
                            tblMakeExcelData(intDstIx) = modMakeExcelTool1.g_tblMakeExcelData(intIx)
                        End If
                        intIx += 1
                    Loop

                    ' The whole shared table is replaced by the new array, and g_swNeedUpdate is
                    ' raised so the table is marked for writing.
                    modMakeExcelTool1.g_tblMakeExcelData = tblMakeExcelData
                    ' データテーブルの書き込みがいる設定を行なう
                    modMakeExcelTool1.g_swNeedUpdate = True

                    ' # アップデートモード　0:初期値  1:登録のみ(新規追加)  2:登録のみ(既存修正)  9:削除
                    g_intUpdateMode = eUPDATE_MODE.Delete

                    ' # フォームを閉じようとしたときにデータオブジェクトの更新が必要か確認するクラス
                    g_clsNotUpdate.NotUpdate = False

                    ' # フォームを閉じる
                    Me.Close()

                End If

            End If

        End If

    End Sub

    ' *************************************************************************************
    '  「登録」, 「作成」の動き
    ' *************************************************************************************

    '-----------------------------------------------------------------------------------------
    ' 「登録」, 「作成」
    '   
    '   [引数]      なし    
    '   [戻り値]    なし    -
    '-----------------------------------------------------------------------------------------
    Private Sub GP_OK_Click()

        '---------------------------------------------------------------------------------------------
        ' 変数宣言 
        '---------------------------------------------------------------------------------------------
        Dim blnMakeDstFile As Boolean
        Dim blnWriteDataTable As Boolean
        ' One-element array. GP_MakeCreateFileTable fills element 0, which is then passed to the
        ' confirmation, to file creation and to the table write.
        Dim tblMakeExcelData() As modMakeExcelTool1.g_typMakeExcelData

        ' # 変更時にどの項目も入力／変更されていなければ 以降の処理を終了
        If Not g_clsNotUpdate.NotUpdate AndAlso g_tblIx >= 0 Then

            ' # どの項目も入力／変更が行なわれていない
            Dim strMsg As String = "どの項目も入力／変更が行なわれていません。"  ' メッセージ内容
            MessageBox2.DialogShow(Me, strMsg, prpFormProgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            ' This test applies only to an edit; a new entry always goes on to validation.
            Exit Sub

        End If

        ' # フォームのチェック
        If Not FP_CheckForm() Then
            ' FP_CheckForm has already shown its own message whenever it returns False.
            Exit Sub

        End If

        ' # 作成先ファイルを作成するか
        blnMakeDstFile = OPT_MAKE_MODE1.Checked Or OPT_MAKE_MODE3.Checked
        ' # パラメータの登録をするか
        blnWriteDataTable = OPT_MAKE_MODE1.Checked Or OPT_MAKE_MODE2.Checked

        ' # 作成先データのテーブル作成
        ReDim tblMakeExcelData(0)
        ' Just before this, OPT_MAKE_MODE1 sets both flags, OPT_MAKE_MODE2 sets only the table
        ' write and OPT_MAKE_MODE3 sets only file creation. The record is built once, whichever
        ' mode is chosen.
        GP_MakeCreateFileTable(tblMakeExcelData)

        ' # 続行してもいいかのメッセージを表示
        If FP_ShowCommitMSG(blnMakeDstFile, tblMakeExcelData) Then
            ' YESが押された

            Dim blnConti As Boolean

            ' フォームのボタンをロック
            g_objOmitDoubleClick.OmitDoubleClick = True

            ' Stays True when no file is requested or no source book is set, so the table write
            ' below still happens in those cases.
            blnConti = True

            ' # 作成先ファイルの作成要求がだされているならファイルを作成
            If g_strBookFullname.Length <> 0 AndAlso blnMakeDstFile Then

                ' フォームは使用不能にする
                Me.Enabled = False

                ' The form is disabled while the file is built and enabled again once the call
                ' returns. A False result skips both the table write and the close, leaving the
                ' dialog open.
                blnConti = FP_MakeTemplateAddinS(Me, tblMakeExcelData(0))

                ' フォームを使用可能にする
                Me.Enabled = True

            End If

            ' The record is written only after a successful creation, or when none was requested.
            ' SrcFilename is cut to the bare name first, so stored rows match the
            ' IO.Path.GetFileName form that FP_CheckForm uses in its duplicate test.
            If blnConti Then
                ' ファイルの作成が正常終了した

                ' # パラメータの書き込みの要求が出されているならデータテーブルに書き込む
                If blnWriteDataTable Then

                    Dim intTblDstIx As Int32

                    intTblDstIx = g_tblIx
                    ' # テーブル行が決まっていなければ データテーブルを一つ大きくする
                    If g_tblIx < 0 Then
                        ' Appending: the current length is the next free index. Example: 4 rows (0
                        ' to 3) give index 4, and ReDim Preserve grows the table to 5 rows,
                        ' keeping the existing ones.
                        intTblDstIx = modMakeExcelTool1.g_tblMakeExcelData.Length
                        ReDim Preserve modMakeExcelTool1.g_tblMakeExcelData(intTblDstIx)
                        ' # アップデートモード　0:初期値  1:登録のみ(新規追加)  2:登録のみ(既存修正)  9:削除
                        g_intUpdateMode = 1
                    Else
                        ' # アップデートモード　0:初期値  1:登録のみ(新規追加)  2:登録のみ(既存修正)  9:削除
                        g_intUpdateMode = eUPDATE_MODE.Henkou
                    End If

                    ' # ファイル名はファイル名のみとする(フォルダは共通のパスを使用する)
                    tblMakeExcelData(0).SrcFilename = System.IO.Path.GetFileName(tblMakeExcelData(0).SrcFilename)

                    ' # データテーブル書き込み
                    modMakeExcelTool1.g_tblMakeExcelData(intTblDstIx) = tblMakeExcelData(0)
                    ' データテーブルの書き込みがいる設定を行なう
                    modMakeExcelTool1.g_swNeedUpdate = True

                End If

            End If

            ' Closes only when everything succeeded, after setting NotUpdate to False.
            If blnConti Then
                ' # すべてが正常終了した

                ' # フォームを閉じようとしたときにデータオブジェクトの更新が必要か確認するクラス
                g_clsNotUpdate.NotUpdate = False

                ' # ダイヤログを閉じる
                Me.Close()
            End If

        Else
            ' YESが押されなかった
            ' なにもしない
        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' パラメータチェック
    '   
    '   [引数]      なし    
    '   [戻り値]    Boolean 成功:True  失敗:False
    '-----------------------------------------------------------------------------------------
    Private Function FP_CheckForm() As Boolean

        '---------------------------------------------------------------------------------------------
        ' 変数宣言
        '---------------------------------------------------------------------------------------------
        Dim strMsgBuff As String = String.Empty     ' エラーメッセージ作成用バッファ
        ' Validates in four rounds. Each round collects messages with GP_AppendMessage and shows
        ' them together in one box before returning False. The rounds check required fields and
        ' illegal characters, then type against extension, then duplicates in the table, then the
        ' macro book. A later round runs only if the earlier ones produced no message.
        Dim InvalidFileNameChars() As Char = System.IO.Path.GetInvalidFileNameChars()

        Dim strSrcFilename As String
        Dim strDstFilename As String
        Dim strDstExtension As String
        Dim intIx As Int32

        ' # 処理タイプのエラーチェック
        '   処理タイプが選択されているか
        If Not (OPT_TEMPLATE.Checked OrElse OPT_ADDIN.Checked OrElse OPT_WORKBOOK.Checked) Then
            ' 処理タイプが選択されていない

            GP_AppendMessage(strMsgBuff, "「処理タイプ」が選択されていません。")

        End If

        ' # 作成先ファイル名などを取得
        strSrcFilename = IO.Path.GetFileName(g_strBookFullname)                     ' 作成元ファイル名
        ' The name is trimmed, so surrounding spaces neither pass the empty test nor reach the
        ' stored record. GetInvalidFileNameChars includes the path separators, so only a bare file
        ' name gets through.
        strDstFilename = TXT_DST_FILENAME.Text.Trim                                 ' 作成先ファイル名
        ' # 作成先ファイル名のエラーチェック
        '   ファイル名が入力されているか
        If strDstFilename.Length = 0 Then
            ' 作成先ファイル名 が入力されていない

            GP_AppendMessage(strMsgBuff, "「作成先ファイル名」が指定されていません。")

        Else
            ' 作成先ファイル名が入力されている

            ' # 作成先ファイル名に不正な文字があるか
            If strDstFilename.IndexOfAny(InvalidFileNameChars) >= 0 Then
                ' 作成先ファイル名に不正な文字あり

                GP_AppendMessage(strMsgBuff, "「作成先ファイル名」に不正な文字が含まれています。")

            End If

        End If

        ' The extension checks need a name, so they wait until this first round passes.
        If strMsgBuff.Length <> 0 Then
            ' エラー発生

            MessageBox2.DialogShow(Me, strMsgBuff, prpFormProgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False

        End If

        ' # 作成先ファイルの拡張子
        strDstExtension = IO.Path.GetExtension(strDstFilename).ToLower

        ' # 作成先ファイルのエラーチェック
        '   処理タイプと拡張子の対応
        If OPT_ADDIN.Checked Then
            ' アドイン

            If strDstExtension <> ".xla" AndAlso strDstExtension <> ".xlam" AndAlso strDstExtension <> ".hox" Then
                ' 処理タイプと作成先ファイル名が矛盾している

                GP_AppendMessage(strMsgBuff, "「処理タイプ」と「作成先ファイル名」が矛盾しています。")

            End If

        ElseIf OPT_WORKBOOK.Checked Then
            ' ワークブック

            If strDstExtension <> ".xls" AndAlso strDstExtension <> ".xlsm" AndAlso strDstExtension <> ".xlsx" AndAlso strDstExtension <> ".xlsb" Then
                ' 処理タイプと作成先ファイル名が矛盾している

                GP_AppendMessage(strMsgBuff, "「処理タイプ」と「作成先ファイル名」が矛盾しています。")

            End If

            ' Only a workbook is checked against the source name, ignoring case, so Book.xlsm and
            ' book.XLSM collide.
            If strDstFilename.ToLower = strSrcFilename.ToLower Then
                ' 作成元ファイル名と作成先ファイル名が同じ

                GP_AppendMessage(strMsgBuff, "「作成元ファイル名」と「作成先ファイル名」が同じです。")

            End If

        Else
            ' テンプレート

            If strDstExtension <> ".xlt" AndAlso strDstExtension <> ".xltx" AndAlso strDstExtension <> ".xltm" Then
                ' 処理タイプと作成先ファイル名が矛盾している

                GP_AppendMessage(strMsgBuff, "「処理タイプ」と「作成先ファイル名」が矛盾しています。")

            End If

        End If

        ' Extensions accepted, compared in lower case: add-in .xla, .xlam or .hox; workbook .xls,
        ' .xlsm, .xlsx or .xlsb; template .xlt, .xltx or .xltm. The template list also applies
        ' when neither add-in nor workbook is checked.
        If strMsgBuff.Length <> 0 Then
            ' エラー発生

            MessageBox2.DialogShow(Me, strMsgBuff, prpFormProgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False

        End If

        ' # 既存の登録データとの整合性チェック
        For intIx = 0 To modMakeExcelTool1.g_tblMakeExcelData.GetUpperBound(0)
            ' すべてのパラメータデータ

            With modMakeExcelTool1.g_tblMakeExcelData(intIx)

                ' Every row is checked, including the row at g_tblIx. This comparison is
                ' case-sensitive, unlike the same-name test above. One message is appended for
                ' each matching row.
                If .SrcFilename = strSrcFilename AndAlso _
                   .DstFilename = strDstFilename Then
                    ' 作成元と作成先が一致するパラメータが登録されている

                    GP_AppendMessage(strMsgBuff, "この「作成元ファイル名」「作成先ファイル名」の組み合わせは既に登録されています。")

                End If

            End With

        Next intIx

        If strMsgBuff.Length <> 0 Then
            ' エラー発生

            MessageBox2.DialogShow(Me, strMsgBuff, prpFormProgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False

        End If

        ' # 初期化マクロブックの指定がある場合はその有効性を確認
        If TXT_MACRO_FILENAME.Text.Trim.Length <> 0 Then

            ' The result of FP_CheckInitFilename becomes the result of the whole check.
            Return modMakeExcelTool1.FP_CheckInitFilename(Me, TXT_MACRO_FILENAME.Text.Trim)

        End If

        ' An empty macro book field is allowed.
        Return True

    End Function

    '-----------------------------------------------------------------------------------------
    ' 作成先ファイルの作成要求データの作成
    '   
    '   [引数]      ByRef g_typMakeExcelData()    作成要求データ
    '   [戻り値]    なし    -
    '-----------------------------------------------------------------------------------------
    Private Sub GP_MakeCreateFileTable(ByRef tblMakeExcelData() As modMakeExcelTool1.g_typMakeExcelData)

        ' Packs the controls into element 0 of the caller's array. It runs after FP_CheckForm has
        ' passed, so one type option is checked.
        With tblMakeExcelData(0)

            '------------------------------------------------------------------------------------------
            ' # 作成元ファイル名
            '------------------------------------------------------------------------------------------
            If g_strBookFullname.Length <> 0 Then
                ' With a source book, the full path is stored here. FP_MakeTemplateAddinS receives
                ' it in that form; GP_OK_Click strips it to the name only afterwards, before
                ' writing to the table.
                .SrcFilename = g_strBookFullname
            Else
                ' Without a source book, the displayed name is used as it is.
                .SrcFilename = TXT_SRC_FILENAME.Text
            End If

            '------------------------------------------------------------------------------------------
            ' # 処理タイプ
            '------------------------------------------------------------------------------------------
            Select Case True

                ' Select Case True takes the first checked option. The codes 0, 1 and 2 are the
                ' ones GP_ShowForm maps back and FP_ShowCommitMSG uses to index g_tblDstTypeJ.
                Case OPT_ADDIN.Checked
                    .DstType = 1        ' アドイン

                Case OPT_WORKBOOK.Checked
                    .DstType = 2        ' ワークブック

                Case Else
                    ' Template is also the fallback when no type is checked.
                    .DstType = 0        ' テンプレート

            End Select

            '------------------------------------------------------------------------------------------
            ' # 作成先ファイル名
            '------------------------------------------------------------------------------------------
            .DstFilename = TXT_DST_FILENAME.Text.Trim

            '------------------------------------------------------------------------------------------
            ' # 読み取りパスワード
            '------------------------------------------------------------------------------------------
            .DstPassword = TXT_PASSWORD.Text.Trim

            '------------------------------------------------------------------------------------------
            ' # 書き込みパスワード
            '------------------------------------------------------------------------------------------
            .DstPassword2 = TXT_PASSWORD2.Text.Trim

            '------------------------------------------------------------------------------------------
            ' # 読み取り専用を推奨するか
            '------------------------------------------------------------------------------------------
            .DstReadOnly = CHK_READONLY.Checked

            '------------------------------------------------------------------------------------------
            ' # 初期化マクロブック
            '------------------------------------------------------------------------------------------
            .InitFilename = TXT_MACRO_FILENAME.Text.Trim

            '------------------------------------------------------------------------------------------
            ' # 参照形式
            '------------------------------------------------------------------------------------------
            Select Case True

                ' When neither A1 nor R1C1 is checked, RefN is stored, and GP_ShowForm shows it as
                ' OPT_REF_NON.
                Case OPT_REF_A1.Checked
                    .ReferenceStyle = Ekind_ReferenceStyle.RefA1

                Case OPT_REF_R1C1.Checked
                    .ReferenceStyle = Ekind_ReferenceStyle.RefR1C1

                Case Else
                    .ReferenceStyle = Ekind_ReferenceStyle.RefN

            End Select

            '------------------------------------------------------------------------------------------
            ' # 更新時刻
            '------------------------------------------------------------------------------------------
            .UpdateTime = Now

        End With

    End Sub

    '-----------------------------------------------------------------------------------------
    ' 続行確認
    '   
    '   [引数]      ByVal Boolean               ' True で作成先ファイルを作成する
    '   [戻り値]    Boolean                     ' 続行:=True 中止:=False
    '-----------------------------------------------------------------------------------------
    Private Function FP_ShowCommitMSG(ByVal blnMakeDestFile As Boolean, ByVal tblMakeExcelData As modMakeExcelTool1.g_typMakeExcelData()) As Boolean

        '---------------------------------------------------------------------------------------------
        ' 変数宣言
        '---------------------------------------------------------------------------------------------
        Dim strCommitMSG As String = String.Empty      ' コミット確認メッセージ用

        ' 確認メッセージ作成
        If Not blnMakeDestFile Then
            ' パラメータのみの登録

            strCommitMSG = "表示されているパラメータの登録を行ないます。" & vbCrLf
            ' For register-only, the message names the type that will not be created by looking up
            ' DstType in g_tblDstTypeJ, so that table needs entries for 0, 1 and 2. When a file is
            ' to be created, the text comes from FP_EditCommitMSG instead.
            strCommitMSG &= "(" & modMakeExcelTool1.g_tblDstTypeJ(tblMakeExcelData(0).DstType) & "の作成は行ないません)" & vbCrLf & vbCrLf

            strCommitMSG &= "よろしいですね。"

        Else
            ' 作成と登録

            strCommitMSG = modMakeExcelTool1.FP_EditCommitMSG(tblMakeExcelData)

        End If

        ' Only an explicit Yes continues; any other result returns False and GP_OK_Click does
        ' nothing. Yes is the default button.
        If MessageBox2.DialogShow(Me, strCommitMSG, prpFormProgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
            ' YESが押されなかった

            Return False

        End If

        Return True

    End Function

    ' *************************************************************************************
    '  Form の動き
    ' *************************************************************************************

    '-----------------------------------------------------------------------------------------
    ' フォームの内容を表示
    '   
    '   [引数]      なし    
    '   [戻り値]    なし    -
    '-----------------------------------------------------------------------------------------
    Private Sub GP_ShowForm()

        ' # 該当行のデータテーブルを取得
        With modMakeExcelTool1.g_tblMakeExcelData(g_tblIx)

            '------------------------------------------------------------------------------------------
            ' # 作成元ファイル
            '------------------------------------------------------------------------------------------
            GP_SetFilenameToTextbox(TXT_SRC_FILENAME, .SrcFilename)

            '------------------------------------------------------------------------------------------
            ' # 処理タイプ
            '------------------------------------------------------------------------------------------
            Select Case .DstType

                ' Copies row g_tblIx into the controls, the reverse of GP_MakeCreateFileTable.
                ' Checking an option raises its CheckedChanged handler, but GP_SetDefaultFilename
                ' does nothing for an existing row, and the stored destination name is set just
                ' after anyway.
                Case 1
                    OPT_ADDIN.Checked = True

                Case 2
                    OPT_WORKBOOK.Checked = True

                Case Else
                    ' Any DstType other than 1 or 2 is shown as template.
                    OPT_TEMPLATE.Checked = True

            End Select

            '------------------------------------------------------------------------------------------
            ' # 作成先ファイル
            '------------------------------------------------------------------------------------------
            GP_SetFilenameToTextbox(TXT_DST_FILENAME, .DstFilename)

            '------------------------------------------------------------------------------------------
            ' # 読み取りパスワード
            '------------------------------------------------------------------------------------------
            TXT_PASSWORD.Text = .DstPassword

            '------------------------------------------------------------------------------------------
            ' # 書き込みパスワード
            '------------------------------------------------------------------------------------------
            TXT_PASSWORD2.Text = .DstPassword2

            '------------------------------------------------------------------------------------------
            ' # 読み取り専用を推奨するか
            '------------------------------------------------------------------------------------------
            CHK_READONLY.Checked = .DstReadOnly

            '------------------------------------------------------------------------------------------
            ' # 初期化マクロブック
            '------------------------------------------------------------------------------------------
            GP_SetFilenameToTextbox(TXT_MACRO_FILENAME, .InitFilename)

            '------------------------------------------------------------------------------------------
            ' # 参照形式
            '------------------------------------------------------------------------------------------
            Select Case .ReferenceStyle

                Case Ekind_ReferenceStyle.RefA1
                    OPT_REF_A1.Checked = True

                Case Ekind_ReferenceStyle.RefR1C1
                    OPT_REF_R1C1.Checked = True

                Case Else
                    ' Any style other than A1 or R1C1 is shown as none.
                    OPT_REF_NON.Checked = True

            End Select

            '------------------------------------------------------------------------------------------
            ' # 更新時刻
            '------------------------------------------------------------------------------------------
            LBL_UPDATE.Text = .UpdateTime.ToString("yyyy/MM/dd HH:mm:ss")
            ' The time label and its caption label are shown only for an existing row;
            ' GP_ClearForm hides both.
            LBL_UPDATE.Visible = True
            LBL_UPDATE2.Visible = True

        End With

        '------------------------------------------------------------------------------------------
        ' # 登録モード
        '------------------------------------------------------------------------------------------
        OPT_MAKE_MODE2.Checked = True
        ' An existing row is always edited in register-only mode. Checking OPT_MAKE_MODE2 relabels
        ' BTN_OK through its handler, and disabling the group stops the user switching to a mode
        ' that creates a file.
        GRB_MAKE_MODE.Enabled = False

        ' # 削除メニュー
        MNU_DELETE.Visible = True        ' 「削除」メニューを表示する

    End Sub

    '-----------------------------------------------------------------------------------------
    ' フォームの内容をクリア
    '   
    '   [引数]      なし    
    '   [戻り値]    なし    -
    '-----------------------------------------------------------------------------------------
    Private Sub GP_ClearForm()

        '---------------------------------------------------------------------------------------------
        ' 変数宣言 
        '---------------------------------------------------------------------------------------------
        Dim strSrcFilename As String

        '------------------------------------------------------------------------------------------
        ' # 作成元ファイル
        '------------------------------------------------------------------------------------------
        strSrcFilename = IO.Path.GetFileName(g_strBookFullname)     ' 作成元ファイル名

        ' For a new entry only the name of the source book is shown; the full path stays in
        ' g_strBookFullname.
        TXT_SRC_FILENAME.Text = strSrcFilename

        '------------------------------------------------------------------------------------------
        ' # 処理タイプ
        '------------------------------------------------------------------------------------------
        OPT_TEMPLATE.Checked = False
        ' All three type options are cleared, so the user has to pick one. Picking one runs
        ' GP_SetDefaultFilename, and FP_CheckForm rejects OK until a type is chosen.
        OPT_ADDIN.Checked = False
        OPT_WORKBOOK.Checked = False

        '------------------------------------------------------------------------------------------
        ' # 作成先ファイル
        '------------------------------------------------------------------------------------------
        TXT_DST_FILENAME.Text = String.Empty

        '------------------------------------------------------------------------------------------
        ' # 読み取りパスワード
        '------------------------------------------------------------------------------------------
        TXT_PASSWORD.Text = String.Empty

        '------------------------------------------------------------------------------------------
        ' # 書き込みパスワード
        '------------------------------------------------------------------------------------------
        TXT_PASSWORD2.Text = String.Empty

        '------------------------------------------------------------------------------------------
        ' # 読み取り専用を推奨するか
        '------------------------------------------------------------------------------------------
        CHK_READONLY.Checked = False

        '------------------------------------------------------------------------------------------
        ' # 初期化マクロブック
        '------------------------------------------------------------------------------------------
        TXT_MACRO_FILENAME.Text = String.Empty

        '------------------------------------------------------------------------------------------
        ' # 更新時刻
        '------------------------------------------------------------------------------------------
        LBL_UPDATE.Text = String.Empty
        LBL_UPDATE.Visible = False
        LBL_UPDATE2.Visible = False

        '------------------------------------------------------------------------------------------
        ' # 参照形式
        '------------------------------------------------------------------------------------------
        OPT_REF_NON.Checked = True

        '------------------------------------------------------------------------------------------
        ' # 登録モード
        '------------------------------------------------------------------------------------------
        OPT_MAKE_MODE1.Checked = True
        ' A new entry starts in OPT_MAKE_MODE1, creating and registering, with the mode group free
        ' to change.
        GRB_MAKE_MODE.Enabled = True

        ' # 削除メニュー
        MNU_DELETE.Visible = False       ' 「削除」を非表示にする

    End Sub

    '-----------------------------------------------------------------------------------------
    ' 処理タイプに合わせて「作成先ファイル名」にファイル名をオートセット
    '   
    '   [引数]      なし    
    '   [戻り値]    なし    -
    '-----------------------------------------------------------------------------------------
    Private Sub GP_SetDefaultFilename()

        ' # 変更でないなら
        If g_tblIx < 0 Then

            '---------------------------------------------------------------------------------------------
            ' 変数宣言
            '---------------------------------------------------------------------------------------------
            Dim strSrcExt As String
            ' Proposes a destination name only for a new entry, from the source book's base name
            ' and extension. It overwrites whatever TXT_DST_FILENAME held.
            Dim strDefName As String
            Dim intCutIx As Int32

            '--------------------------------------------------------------------------------------------------------
            ' 作成元ファイルの拡張子
            '--------------------------------------------------------------------------------------------------------
            strSrcExt = IO.Path.GetExtension(g_strBookFullname).ToLower

            '--------------------------------------------------------------------------------------------------------
            ' デフォルトのファイル名  "拡張子無し"  (与えられているファイル名から拡張子を削除)
            '--------------------------------------------------------------------------------------------------------
            strDefName = IO.Path.GetFileNameWithoutExtension(g_strBookFullname)

            ' ( 以前を使用
            If strDefName.Contains("(") Then
                ' Everything from the first "(" onward is dropped, so Sales(2).xlsm gives the base
                ' Sales. A name that starts with "(" leaves an empty base.
                intCutIx = strDefName.IndexOf("(")
                strDefName = strDefName.Substring(0, intCutIx)
            End If

            '--------------------------------------------------------------------------------------------------------
            ' タイプ別デフォルト作成先ファイル名を与える
            '  アドイン
            '--------------------------------------------------------------------------------------------------------
            If OPT_ADDIN.Checked Then
                ' Add-in: a .xlsm or .xlsb source gives .xlam, any other extension gives .xla.
                ' Sales(2).xlsm becomes Sales.xlam.
                If strSrcExt = ".xlsm" OrElse strSrcExt = ".xlsb" Then
                    TXT_DST_FILENAME.Text = strDefName & ".xlam"
                Else
                    TXT_DST_FILENAME.Text = strDefName & ".xla"
                End If

                '--------------------------------------------------------------------------------------------------------
                ' タイプ別デフォルト作成先ファイル名を与える
                '  ワークブック
                '--------------------------------------------------------------------------------------------------------
            ElseIf OPT_WORKBOOK.Checked Then
                ' A workbook keeps the source extension. When the source name has no "(", this
                ' reproduces the source name exactly, which FP_CheckForm reports as identical
                ' until the user changes it.
                TXT_DST_FILENAME.Text = strDefName & strSrcExt

                '--------------------------------------------------------------------------------------------------------
                ' タイプ別デフォルト作成先ファイル名を与える
                '  テンプレート
                '--------------------------------------------------------------------------------------------------------
            Else
                ' Template: .xlsx gives .xltx, .xlsm or .xlsb gives .xltm, and any other extension
                ' gives .xlt. Report.xlsx becomes Report.xltx.
                If strSrcExt = ".xlsx" Then
                    TXT_DST_FILENAME.Text = strDefName & ".xltx"
                ElseIf strSrcExt = ".xlsm" OrElse strSrcExt = ".xlsb" Then
                    TXT_DST_FILENAME.Text = strDefName & ".xltm"
                Else
                    TXT_DST_FILENAME.Text = strDefName & ".xlt"
                End If

            End If

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' パスワードをマスクする場合の画面上のマスク文字の設定
    '   
    '   [引数]      なし    
    '   [戻り値]    なし    -
    '-----------------------------------------------------------------------------------------
    Private Sub GP_SetPasswordChar()

        ' Both password boxes are always switched together. When masking is on, the mask is the
        ' first character of g_cnsPasswordChar.
        If CHK_PASSWORD.Checked Then
            ' 「マスクしない」にチェックが入っている

            TXT_PASSWORD.PasswordChar = CChar(String.Empty)
            TXT_PASSWORD2.PasswordChar = CChar(String.Empty)

        Else
            ' 「マスクしない」にチェックが入っていない

            TXT_PASSWORD.PasswordChar = CType(g_cnsPasswordChar, Char)
            TXT_PASSWORD2.PasswordChar = CType(g_cnsPasswordChar, Char)

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' PCのドライブがネットワークドライブの時は、UNCパスに変換
    '   
    '   [引数]      String
    '   [戻り値]    String
    '-----------------------------------------------------------------------------------------
    Private Function FP_ChangeNWDriveToUNCPath(ByVal strPathname As String) As String

        ' Holds the flat list from EnumNetworkDrives, where each mapped drive adds two entries in
        ' turn: the local name, then the remote UNC path.
        Dim strOriginalDrive() As String    ' ネットワークドライブ情報格納用(ドライブ名とUNCパスの組)
        Dim intNetwork As Int32
        Dim NetWork As IWshRuntimeLibrary.IWshNetwork_Class
        Dim strPathnameAsUNC As String

        ' Only paths whose second character is ":" are looked at; UNC and relative paths come back
        ' unchanged.
        If strPathname.Length <> 0 AndAlso strPathname.Substring(1, 1) = ":" Then
            ' パス名の操作

            ' すべてのネットワークドライブを列挙する
            intNetwork = -1
            ' ReDim to -1 makes an empty array, which then grows by one slot per enumerated entry.
            ReDim strOriginalDrive(intNetwork)
            NetWork = New IWshRuntimeLibrary.IWshNetwork_Class
            For Each strBuff As String In NetWork.EnumNetworkDrives
                intNetwork += 1
                ReDim Preserve strOriginalDrive(intNetwork)
                strOriginalDrive(intNetwork) = strBuff
            Next
            ' The COM object is released as soon as the enumeration is copied.
            If System.Runtime.InteropServices.Marshal.IsComObject(NetWork) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(NetWork)

            ' With no mapped drives at all, the path is returned as given.
            If intNetwork < 0 Then
                ' 該当なし

                ' パス名はそのまま
                Return strPathname

            End If

            strPathnameAsUNC = strPathname

            intNetwork = 0
            ' Steps two entries at a time through the pairs and tests the path against each local
            ' name; StartsWith is case-sensitive. Example: for the pair Z: and \\host\share, the
            ' path Z:\macros\init becomes Combine(\\host\share, macros\init) =
            ' \\host\share\macros\init, since Substring(3) drops the "Z:\" root.
            Do Until intNetwork > strOriginalDrive.GetUpperBound(0)

                ' NWドライブか
                If strPathname.StartsWith(strOriginalDrive(intNetwork)) Then
                    ' 該当するネットワークが見つかった

                    strPathnameAsUNC = IO.Path.Combine(strOriginalDrive(intNetwork + 1), strPathname.Substring(3))

                    Exit Do

                End If

                ' Moves to the next local name, skipping its UNC partner.
                intNetwork += 2
            Loop

            ' A drive letter that is not mapped leaves the path unchanged.
            Return strPathnameAsUNC

        Else

            ' パス名はそのまま
            Return strPathname

        End If

    End Function

    '-----------------------------------------------------------------------------------------
    '「登録」,「作成」ボタン名再設定
    '   
    '   [引数]      なし    
    '   [戻り値]    なし    -
    '-----------------------------------------------------------------------------------------
    Private Sub GP_ChangeButtonName()

        ' Register-only mode labels the button 登録, and any other mode labels it 作成. This runs on
        ' load and whenever OPT_MAKE_MODE2 gains or loses its check.
        If OPT_MAKE_MODE2.Checked Then
            BTN_OK.Text = "登録"

        Else
            BTN_OK.Text = "作成"

        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {初期化ルーチン} フォームコントロールにファイル名を設定
    ' 
    '   [引数]  System.Windows.Forms.TextBox            対象フォームコントロール
    '           String                                  対象文字列
    '   [戻り値]    なし                                -
    '-----------------------------------------------------------------------------------------
    Private Sub GP_SetFilenameToTextbox(ByVal objTextBox As System.Windows.Forms.TextBox, ByVal strFilename As String)

        ' Sets the text and adds a tooltip with the full name when the name is longer than the box
        ' can show, counted in half-width units.
        Dim intLenByte As Int32

        ' 設定する文字列のバイト数
        intLenByte = FP_GetByteLength(strFilename)

        ' コントロールに新規にファイル名を設定
        objTextBox.Text = strFilename

        ' Example: with room for 30 half-width characters, a 34-byte name gets a tooltip. A name
        ' of 30 bytes or fewer removes any tooltip left over from an earlier value.
        If intLenByte > g_intDispFileNameBytes Then
            ToolTip1.SetToolTip(objTextBox, strFilename)
        Else
            ToolTip1.SetToolTip(objTextBox, Nothing)
        End If

    End Sub

    '-----------------------------------------------------------------------------------------
    ' {共通関数} 入力文字のバイト数をカウントする(半角1byte 全角2byte)
    '
    '   [引数]      String  文字列
    '   [戻り値]    Int32   Byte
    '-----------------------------------------------------------------------------------------
    Friend Function FP_GetByteLength(ByVal strTEXT As String) As Int32

        ' Counts half-width characters as 1 and all others as 2, the same unit that
        ' FP_GetLengthShowable measures in.
        Dim j As Int32 = 0
        Dim iBytes As Int32 = 0

        Do While j < strTEXT.Length
            ' 文字数分回転

            ' 文字コードを利用して判定
            Select Case Asc(strTEXT.Substring(j, 1))
                ' Asc gives the character code in the system's ANSI code page, and codes 0 to 255
                ' count as single-byte. Example: "ab" followed by one kanji counts 1 + 1 + 2 = 4.
                Case 0 To 255
                    ' 半角

                    iBytes += 1
                Case Else
                    ' 全角

                    iBytes += 2
            End Select

            j += 1

        Loop

        Return iBytes

    End Function

    '-----------------------------------------------------------------------------------------
    ' {初期化関数} フォームコントロールにて表示可能な最大文字幅を求める
    '
    '   [引数]      System.Windows.Forms.TextBox    対象フォームテキストボックス
    '   [戻り値]    Int32                           表示文字バイト数
    '-----------------------------------------------------------------------------------------
    Friend Function FP_GetLengthShowable(ByVal objTextBox As System.Windows.Forms.TextBox) As Int32

        '----------------------------------------------------------------------------------------------------
        ' 半角文字がコントロール幅に何文字表示できるかを返却
        '----------------------------------------------------------------------------------------------------
        Dim strMeasure As String = New String("a"c, 5000)
        ' Measures how many half-width "a" characters fit across the box. It fills the box
        ' temporarily and clears it afterwards, so it must run before the box holds real content.
        Dim i As Int32 = 0

        With objTextBox

            ' The control's width is the limit each character position is compared with.
            Dim intWidth As Int32 = .Width

            ' 計測用の文字列を設定
            .Text = strMeasure

            ' コントロール幅の最大文字幅インデックスを求める
            Do While i <= .TextLength
                ' 文字数繰り返し

                With .GetPositionFromCharIndex(i)
                    ' 文字インデックスから表示位置を取得

                    ' X座標とコントロール幅を比較
                    If .X >= intWidth Then
                        ' コントロール幅を超えている

                        ' 一個前までが表示可能な文字数となる
                        i -= 1
                        ' The first character that starts at or past the width ends the walk, and
                        ' the index is stepped back one. Example: if index 41 is the first at or
                        ' beyond the width, 40 is returned.
                        Exit Do

                    End If

                End With

                i += 1

            Loop

            ' コントロールに設定していた文字列をクリア
            .Text = String.Empty

        End With

        ' If no position reaches the width, the loop runs to the end and i finishes one past
        ' TextLength.
        Return i

    End Function

End Class
