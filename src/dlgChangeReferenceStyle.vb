''' <summary>
''' Bulk-changes the reference-style setting of every entry in the shared table g_tblMakeExcelData
''' in one go. Each time the dialog is shown, all six option buttons are cleared and the
''' double-click suppressor starts accepting input. The OK button checks that an option is chosen,
''' asks for confirmation, applies that option's rule to the table, flags g_swNeedUpdate and closes;
''' Cancel just closes. The three "ALL" options overwrite every row, while the three "SEL" options
''' touch only rows with, or without, an initialisation macro book.
''' </summary>
Friend Class dlgChangeReferenceStyle

    Friend Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' DPIに基づくフォームサイズ調整を行う(DPI値は96をサポートする)
        If Not Me.DesignMode Then
            ' Skipped in the designer so the suppressor and DPI resizing only act on the running
            ' form.
            g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, True, g_blnEnabledODC)
            GP_AdjustFormSizeByDpi(Me)
        End If

    End Sub

#Region " メンバー定義 "
    Private g_objOmitDoubleClick As clsOmitDoubleClick2     'ダブルクリック抑制クラス
    Private g_blnEnabledODC As Boolean = False              'ダブルクリック抑制クラスが有効か？
#End Region

#Region " イベント処理 "

    ''' <summary>
    ''' Clearing here rather than in the constructor makes every showing start with no option
    ''' chosen, which FP_CheckForm then rejects until the user picks one.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '初期化
        Call GP_ClearForm()

        'ダブルクリック抑制クラス：キー操作の受付を開始
        g_objOmitDoubleClick.Shown = True
    End Sub

    '取消ボタンを押された
    Private Sub BTN_CANCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        'ダブルクリックのチェック select mode:cancel
        If Not g_blnEnabledODC OrElse g_objOmitDoubleClick.CheckDoubleClick(True) = True Then
            '2回目のandlerはダブルクリックとみなして無視
            Exit Sub
        End If
        Call Me.Close()
    End Sub

    '実行ボタンを押された
    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        'ダブルクリックのチェック select mode:accept
        If Not g_blnEnabledODC OrElse g_objOmitDoubleClick.CheckDoubleClick(False) = True Then
            '2回目のandlerはダブルクリックとみなして無視
            Exit Sub
        End If

        'システムリソース確保の為、一時的にフォーカスを外す
        BTN_OK.Focus()
        ' Lets pending window messages be processed before the confirmation box opens.
        Application.DoEvents()

        '一括変更確認
        Call GP_OK_Click()
    End Sub

#End Region

#Region " 一括変更確認 "
    Private Sub GP_OK_Click()
        Const C_MsgTitle As String = "Excelテンプレート・アドイン作成"      'メッセージボックス表題
        Dim intCount As Integer             '汎用カウンタ

        'チェック
        If FP_CheckForm() = False Then
            ' Leaves the dialog open so an option can still be chosen.
            Exit Sub
        End If

        '確認
        If MessageBox2.DialogShow(Me, "指定の方法で一括変更を行ないます。" & vbCrLf & "よろしいですね？", C_MsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
            'やめた
            Exit Sub
        End If

        '一括変更
        intCount = 0
        ' Matches the first checked option in the listed order; FP_CheckForm has already ensured
        ' at least one is checked.
        Select Case True
            Case OPT_REF_NON_ALL.Checked
                'すべて「参照変更なし」
                Do While intCount <= g_tblMakeExcelData.GetUpperBound(0)
                    ' Every row is visited from 0 up to GetUpperBound(0) inclusive; with an upper
                    ' bound of 2 that is rows 0, 1 and 2.
                    g_tblMakeExcelData(intCount).ReferenceStyle = Ekind_ReferenceStyle.RefN
                    'カウントアップ
                    intCount = intCount + 1
                Loop
            Case OPT_REF_A1_ALL.Checked
                'すべて「A1参照形式に変更」
                Do While intCount <= g_tblMakeExcelData.GetUpperBound(0)
                    g_tblMakeExcelData(intCount).ReferenceStyle = Ekind_ReferenceStyle.RefA1
                    'カウントアップ
                    intCount = intCount + 1
                Loop
            Case OPT_REF_R1C1_ALL.Checked
                'すべて「R1C1参照形式に変更」
                Do While intCount <= g_tblMakeExcelData.GetUpperBound(0)
                    g_tblMakeExcelData(intCount).ReferenceStyle = Ekind_ReferenceStyle.RefR1C1
                    'カウントアップ
                    intCount = intCount + 1
                Loop
            ' Rows that have an initialisation macro keep their current style; of two rows with
            ' InitFilename "" and "init.xlsm", only the first becomes RefA1.
            Case OPT_REF_A1_SEL.Checked
                '初期化マクロブックの登録がないものは「A1参照形式に変更」
                Do While intCount <= g_tblMakeExcelData.GetUpperBound(0)
                    'override対象かチェック
                    With g_tblMakeExcelData(intCount)
                        If .InitFilename.Length = 0 Then
                            'override
                            .ReferenceStyle = Ekind_ReferenceStyle.RefA1
                        End If
                    End With
                    'カウントアップ
                    intCount = intCount + 1
                Loop
            Case OPT_REF_R1C1_SEL.Checked
                '初期化マクロブックの登録がないものは「R1C1参照形式に変更」
                Do While intCount <= g_tblMakeExcelData.GetUpperBound(0)
                    'override対象かチェック
                    With g_tblMakeExcelData(intCount)
                        If .InitFilename.Length = 0 Then
                            'override
                            .ReferenceStyle = Ekind_ReferenceStyle.RefR1C1
                        End If
                    End With
                    'カウントアップ
                    intCount = intCount + 1
                Loop
            ' The reverse case: only rows with an initialisation macro are reset to RefN, which
            ' makes CreateDstFile leave Excel's reference style alone for them; other rows keep
            ' their style.
            Case OPT_REF_NON_SEL.Checked
                '初期化マクロブックの登録があるものは「参照変更なし」
                Do While intCount <= g_tblMakeExcelData.GetUpperBound(0)
                    'override対象かチェック
                    With g_tblMakeExcelData(intCount)
                        If .InitFilename.Length <> 0 Then
                            '元に戻す
                            .ReferenceStyle = Ekind_ReferenceStyle.RefN
                        End If
                    End With
                    'カウントアップ
                    intCount = intCount + 1
                Loop
        End Select

        '設定情報が変更された
        g_swNeedUpdate = True

        'Dialog閉じる
        Call Me.Close()
    End Sub
#End Region

#Region " サブルーチン "
    ''' <summary>
    ''' Shows a warning and returns False when none of the six options is checked; otherwise returns
    ''' True.
    ''' </summary>
    Private Function FP_CheckForm() As Boolean
        Const C_MsgTitle As String = "Excelテンプレート・アドイン作成"      'メッセージボックス表題

        'チェック
        If OPT_REF_NON_ALL.Checked = False AndAlso OPT_REF_A1_ALL.Checked = False AndAlso _
            OPT_REF_R1C1_ALL.Checked = False AndAlso OPT_REF_A1_SEL.Checked = False AndAlso OPT_REF_R1C1_SEL.Checked = False AndAlso OPT_REF_NON_SEL.Checked = False Then
            MessageBox2.DialogShow(Me, "一括変更する方法が選択されていません。", C_MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Leaves all six options unchecked; nothing in the table is changed here.
    ''' </summary>
    Private Sub GP_ClearForm()
        '参照形式(Excel) 一括変更フォーム の初期化

        '初期化
        '   ラジオボタン
        OPT_REF_NON_ALL.Checked = False
        OPT_REF_A1_ALL.Checked = False
        OPT_REF_R1C1_ALL.Checked = False
        OPT_REF_A1_SEL.Checked = False
        OPT_REF_R1C1_SEL.Checked = False
        OPT_REF_NON_SEL.Checked = False

    End Sub

#End Region

End Class
