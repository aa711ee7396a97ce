' Lets the user view and change the default folder for the initialisation macro workbook, which is
' held in the shared variable g_strInitMacroPathname. Form_Shown copies that value into
' TXT_PATHNAME, and the user can then type a path, drop a folder onto the form, or double-click
' the box to pick one with a folder browser. OK runs GP_OK_Click, which stops if the change
' checker reports no update, then validates with FP_CheckForm. Only after both pass does it write
' the trimmed text to the variable and My.Settings and close the form. Every click handler
' proceeds only while g_blnEnabledODC is True and the double-click helper allows it.
Imports System.IO

''' <summary>初期化マクロブック既定フォルダの変更</summary>
Friend Class dlgChangeMacroPath
    '----------------------------------------------------------------------------------------------------
    '   クラス内変数
    '----------------------------------------------------------------------------------------------------
    Private g_objOmitDoubleClick As clsOmitDoubleClick2         'ダブルクリック省略機能クラス
    ''' <summary>
    ''' Gates the OK, Cancel and double-click handlers, and is passed to the clsOmitDoubleClick2
    ''' constructor.
    ''' </summary>
    Private g_blnEnabledODC As Boolean = False                  'ダブルクリック省略機能有効フラグ(有効:True)
    ''' <summary>
    ''' GP_OK_Click reads its NotUpdate value to decide whether the folder was changed, and
    ''' Form_Shown sets its flags once the box is filled.
    ''' </summary>
    Private g_clsNotUpdate As clsCheckNotUpdate3                'ダイアログ・バックアップ否更新チェック・クラス

    ''' <summary>コンストラクタ</summary>
    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        With Me
            ' The helpers and the DPI adjustment are created only outside design mode, and
            ' Form_Shown and GP_OK_Click use g_clsNotUpdate without checking for Nothing.
            If Not .DesignMode Then
                '   ダブルクリック省略機能クラス生成
                g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, True, g_blnEnabledODC)

                '   否更新チェック機能初期化
                g_clsNotUpdate = New clsCheckNotUpdate3(Me, g_objOmitDoubleClick, Nothing)

                '   DPI対応のフォームサイズ補正
                Call GP_AdjustFormSizeByDpi(Me)
            End If
        End With
    End Sub

    ''' <summary>フォームext_ドラッグ＆ドロップ開始ロジック</summary>
    Private Sub Form_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        '   ドラッグした物がファイルの場合
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' A file drop yields every dropped path, and it may mix files and folders.
            Dim strItems() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' The effect is reset here, so a drop that contains no folder leaves TXT_PATHNAME
            ' unchanged.
            e.Effect = DragDropEffects.None
            For Each strWork As String In strItems
                If Directory.Exists(strWork) Then
                    '   ドラッグ項目表示
                    TXT_PATHNAME.Text = strWork
                    ' Only the first existing directory is taken, so with a file and two folders
                    ' dropped the first folder wins.
                    Exit For
                End If
            Next

            '   フォームにフォーカスを戻してアクティブにする
            Try
                ' Any failure to re-activate the window by its title is swallowed, so the drop
                ' itself still counts.
                AppActivate(Me.Text)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>フォームext_ドラッグ項目がフォームに入った時に呼ばれる</summary>
    Private Sub Form_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only file drops get the Copy effect, and other data keeps no effect, so Form_DragDrop is
        ' not raised for it.
        With e
            '   ドロップされのがファイルの場合
            If .Data.GetDataPresent(DataFormats.FileDrop) Then
                '   ファイルドロップ時はコピーカーソル
                .Effect = DragDropEffects.Copy
            End If
        End With
    End Sub

    ''' <summary>フォームext_読み込み完了</summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '   画面編集完了までエラーとする
        g_clsNotUpdate.FatalError = False

        ' The text is filled before NotUpdate is assigned, so the loaded folder is in place before
        ' the change check starts.
        TXT_PATHNAME.Text = g_strInitMacroPathname      '   初期化マクロブック既定フォルダ

        '   ダイアログ・コントロールの更新チェックを行う
        g_clsNotUpdate.NotUpdate = False

        '   ダブルクリック処理を開始する
        g_objOmitDoubleClick.Shown = True
    End Sub

    ''' <summary>キャンセルボタン</summary>
    Private Sub BTN_CANCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        If g_blnEnabledODC AndAlso Not g_objOmitDoubleClick.CheckDoubleClick(True) Then
            Close()
        End If

    End Sub

    ''' <summary>OKボタン</summary>
    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        If g_blnEnabledODC AndAlso Not g_objOmitDoubleClick.CheckDoubleClick(False) Then
            '   IMEの文字確定のためOKボタンにフォーカスを移動する
            BTN_OK.Focus()
            ' Pending messages are processed so the focus change commits any IME composition into
            ' TXT_PATHNAME.Text before GP_OK_Click reads it.
            Call Application.DoEvents()

            '   ＯＫボタン押下時の処理を実行する
            Call GP_OK_Click()
        End If
    End Sub

    ''' <summary>ダブルクリックで既定フォルダ指定</summary>
    Private Sub TXT_PATHNAME_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_PATHNAME.DoubleClick
        If g_blnEnabledODC AndAlso Not g_objOmitDoubleClick.CheckDoubleClick(False) Then
            Using objFolBrowDlg As New System.Windows.Forms.FolderBrowserDialog
                With objFolBrowDlg
                    .Description = Me.Text                          ' ダイアログ上部に表示するテキスト
                    ' Starting from the current text opens the browser at the folder already
                    ' entered.
                    .SelectedPath = TXT_PATHNAME.Text               ' 最初に選択するフォルダ/ファイル
                    .ShowNewFolderButton = False                    ' 「新しいフォルダを作成する」ボタン

                    ' Using the top-level form as owner makes the browser modal to it.
                    Dim eResult As System.Windows.Forms.DialogResult = .ShowDialog(Me.TopLevelControl)

                    '   ダイアログで隠れていた画面を再描画する
                    Me.TopLevelControl.Refresh()
                    Call Application.DoEvents()


                    '   戻り値がOKだったら選択された項目へのパスをテキストボックスに設定する
                    If eResult = System.Windows.Forms.DialogResult.OK Then
                        ' Cancelling the browser leaves the text as it was.
                        TXT_PATHNAME.Text = .SelectedPath
                    End If
                End With
            End Using
        End If
    End Sub

    ''' <summary>ＯＫボタン押下時の処理</summary>
    Private Sub GP_OK_Click()
        '   ダイアログ値が更新されていない場合
        If Not g_clsNotUpdate.NotUpdate Then
            ' The form stays open and nothing is saved.
            Call MessageBox2.DialogShow(Me, "フォルダ名の変更が行なわれていません。", "Excelテンプレート・アドイン作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            '   エラーならここで終了
            Exit Sub
        End If

        '   文字列として有得ない文字がないかチェックする
        If Not FP_CheckForm() Then Exit Sub

        '   メモリー変数更新
        g_strInitMacroPathname = TXT_PATHNAME.Text.Trim

        '   書き戻し情報変更
        My.Settings.InitMacroPathname = g_strInitMacroPathname

        '   更新されたダイアログ編集値に否更新チェック機能を変更する
        g_clsNotUpdate.NotUpdate = False

        '   画面を閉じる
        Close()
    End Sub

    ''' <summary>文字列として有得ない文字がないかチェックする</summary>
    ''' <returns>False:エラーあり</returns>
    Private Function FP_CheckForm() As Boolean
        '   エラーメッセージ編集用
        Dim strWork As String = String.Empty

        '   テクストボックス値取り出し=前後の空文字削除
        Dim strPathName As String = TXT_PATHNAME.Text.Trim

        '   入力有無チェック
        If strPathName.Length = 0 Then
            ' Existence is checked only for non-empty text, so at most one message is collected,
            ' and text of only spaces trims to empty and lands here.
            GP_AppendMessage(strWork, "「フォルダ名」が指定されていません。")
        Else
            '   実在性チェック
            If Not Directory.Exists(strPathName) Then
                ' Directory.Exists is False for the path of an existing file as well as for a
                ' missing folder.
                GP_AppendMessage(strWork, "「フォルダ名」が実在しません。")
            End If
        End If

        '   エラー有なら終了
        If strWork.Length <> 0 Then
            ' On False, GP_OK_Click exits before touching g_strInitMacroPathname or My.Settings.
            Call MessageBox2.DialogShow(Me, strWork, "Excelテンプレート・アドイン作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            '   エラーを返す
            FP_CheckForm = False
        Else
            '   結果を返す
            FP_CheckForm = True
        End If
    End Function

    '---------------------------------------------------
    '   クラス外変数
    '---------------------------------------------------
    ''' <summary>プログラムタイトル</summary>
    Public ReadOnly Property prpFormProgTitle() As String
        Get
            ' This returns the same title literal that the message boxes in this form use.
            Return "Excelテンプレート・アドイン作成"
        End Get
    End Property

End Class
