''' <summary>
''' Dialog that lists the destination files registered in the shared master table g_tblMakeExcelData
''' for the source workbook named by prpBookFullname, lets the user check one or more, and then runs
''' template/add-in creation for them. When the form is shown, GP_ShowForm fills the checked list
''' and records in g_tblIx which master row each list row came from. GP_OK_Click later uses that
''' mapping through GP_MakeCreateFileTable to build the work table. It then hands a single entry to
''' FP_MakeTemplateAddinS, or several entries to a modal dlgMakeTemplateAddin2. The outcome is kept
''' in g_blnReturnValue and exposed through prpReturnValue, and prpBookFullname must be set before
''' the form is shown.
''' </summary>
Friend Class dlgSelectParam

#Region "実体定数"
#End Region
#Region "変数"
    ''' <summary>
    ''' Every button and link handler does its work only while g_blnEnabledODC is True; the flag is
    ''' handed to this object when it is constructed.
    ''' </summary>
    Private g_objOmitDoubleClick As clsOmitDoubleClick2 'ダブルクリック除外クラス
    Private g_blnEnabledODC As Boolean = False   'ダブルクリック除外クラスの有効フラグ
    Private g_strBookFullname As String 'ブックのフルパス
    Private g_blnReturnValue As Boolean = False 'フォームの戻り値格納バッファ
    ''' <summary>
    ''' Parallel to the list rows: element n holds the g_tblMakeExcelData index for list row n, e.g.
    ''' {0,2,5} when master rows 0, 2 and 5 match.
    ''' </summary>
    Private g_tblIx() As Integer 'マスタ・テーブル・インデックス配列
#End Region
#Region "フォームメソッド"
    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Not Me.DesignMode Then
            'ダブルクリック除外クラスの実体生成
            g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, True, g_blnEnabledODC)
            'この画面だけのdpi調整
            GP_AdjustFormSizeByDpi3(Me)
        End If

    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LBL_DST_FILENAME2.Visible = False
        LNK_SEL_ALL.Visible = False

    End Sub

    ''' <summary>
    ''' The result is reset on every show, so a reused instance does not report an earlier success;
    ''' handling of double-clicks starts only after the list is filled.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        'リターンコード初期化
        g_blnReturnValue = False

        'コントロールの初期化
        Call GP_ShowForm()

        'ダブルクリック除外クラスの有効化
        g_objOmitDoubleClick.Shown = True

    End Sub
#End Region
#Region "イベントメソッド"
    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        Dim blnTopEnd As Boolean  'ダブルクリックは先行終了
        'ダブルクリック除外チェック
        If g_blnEnabledODC Then
            blnTopEnd = g_objOmitDoubleClick.CheckDoubleClick(True)
            If blnTopEnd Then
                Exit Sub
            End If

            Me.Close()
        End If
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Dim blnTopEnd As Boolean  'ダブルクリックは先行終了

        'ダブルクリック除外チェック
        If g_blnEnabledODC Then
            blnTopEnd = g_objOmitDoubleClick.CheckDoubleClick(False)
            If blnTopEnd Then
                Exit Sub
            End If

            ' Moving focus to the button fires the list's Leave handler, which clears the
            ' highlighted row; DoEvents lets pending messages run before the commit processing
            ' starts.
            Me.BTN_OK.Focus()
            Application.DoEvents()

            Call GP_OK_Click()
        End If

    End Sub

    Private Sub BTN_ADD_PARAM_Click(sender As Object, e As EventArgs) Handles BTN_ADD_PARAM.Click
        Dim blnTopEnd As Boolean  'ダブルクリックは先行終了

        'ダブルクリック除外チェック
        If g_blnEnabledODC Then
            blnTopEnd = g_objOmitDoubleClick.CheckDoubleClick(False)
            If blnTopEnd Then
                Exit Sub
            End If

            'リターンコードの設定
            g_blnReturnValue = CBool(FP_ShowEntryForm(Me, g_strBookFullname))

            '自画面を閉じる
            Me.Close()
        End If

    End Sub

    Private Sub LNK_SEL_ALL_MouseUp(sender As Object, e As MouseEventArgs) Handles LNK_SEL_ALL.MouseUp
        Dim blnTopEnd As Boolean  'ダブルクリックは先行終了
        'ダブルクリック除外チェック
        If g_blnEnabledODC Then
            blnTopEnd = g_objOmitDoubleClick.CheckDoubleClick(True)
            If blnTopEnd Then
                Exit Sub
            End If

            'リストコントロール
            With Me.LST_DST_FILENAME
                Dim intIx1 As Integer
                For intIx1 = 0 To .Items.Count - 1
                    '要素[intIx1]の状態を変更する
                    .SetItemChecked(intIx1, True) 'checked
                Next intIx1
            End With

            'リンクを隠す
            LNK_SEL_ALL.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Clears only the highlight; the checked state that drives file creation is left untouched.
    ''' </summary>
    Private Sub LST_DST_FILENAME_Leave(sender As Object, e As EventArgs) Handles LST_DST_FILENAME.Leave

        With LST_DST_FILENAME
            '選択を解除する
            If .SelectedIndex >= 0 Then
                .SetSelected(.SelectedIndex, False)
            End If
        End With

    End Sub
#End Region
#Region "厳密には個別イベントではないサブルーチン"
    '【機能】　選択ボタン処理
    Private Sub GP_OK_Click()

        ' Receives the checked entries in list order; it is reset to an empty array before being
        ' filled.
        Dim tblCreateFile() As g_typMakeExcelData

        'エラーチェック
        If (LST_DST_FILENAME.CheckedIndices.Count = 0) Then
            Call MessageBox2.DialogShow(Me, "作成先ファイル名が選択されていません。", "Excelテンプレート・アドイン作成", MessageBoxButtons.OK, _
                                        MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        'コミット表示
        ReDim tblCreateFile(-1)
        Call GP_MakeCreateFileTable(tblCreateFile)

        Dim strMSG As String = FP_EditCommitMSG(tblCreateFile)
        Dim objRC As DialogResult
        objRC = MessageBox2.DialogShow(Me, strMSG, "Excelテンプレート・アドイン作成", MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If objRC <> System.Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        'ダブルクリック除外
        g_objOmitDoubleClick.OmitDoubleClick = True

        '全てのコントロールを無効化
        Me.Enabled = False

        'ファイル作成処理の呼び出し
        If (LST_DST_FILENAME.CheckedIndices.Count > 1) Then
            '【複数】一旦自画面に戻り再度ファイル作成処理の呼び出し
            g_blnReturnValue = FP_MakeTemplateAddinM(tblCreateFile)
        Else
            '【単一】
            g_blnReturnValue = FP_MakeTemplateAddinS(Me, tblCreateFile(0))
        End If

        '全てのコントロールを有効化
        Me.Enabled = True

        If g_blnReturnValue Then
            Me.Close()
        End If

    End Sub

    '【機能】　作成対象ファイル情報の生成
    Private Sub GP_MakeCreateFileTable(ByRef tblMakeExcelData() As g_typMakeExcelData)
        Dim Ix1 As Integer
        Dim Ix2 As Integer = -1
        Dim intIx3 As Integer

        'テーブル生成
        With Me.LST_DST_FILENAME
            For Ix1 = 0 To .CheckedIndices.Count() - 1
                ' CheckedIndices gives list row numbers, which g_tblIx translates to master rows.
                intIx3 = .CheckedIndices.Item(Ix1)

                Ix2 = Ix2 + 1
                ReDim Preserve tblMakeExcelData(Ix2)

                tblMakeExcelData(Ix2) = g_tblMakeExcelData(g_tblIx(intIx3))
                ' The master matched on the bare file name, so the copy gets the full path of the
                ' book being processed instead.
                tblMakeExcelData(Ix2).SrcFilename = g_strBookFullname

            Next Ix1
        End With

    End Sub
#End Region
#Region "厳密には個別イベントではない関数"
    '【機能】　Excelテンプレート・アドイン作成(複数個所呼び出し）
    Private Function FP_MakeTemplateAddinM(ByVal tblMakeExcelData() As g_typMakeExcelData) As Boolean

        ' Using disposes the modal dialog after it closes; its prpReturnValue becomes this
        ' function's result.
        Using objDlg As New dlgMakeTemplateAddin2
            'プロパティの設定
            objDlg.prpOwner = Me
            objDlg.prpMakeExcelData = tblMakeExcelData

            With objDlg
                Call .ShowDialog(Me)
                FP_MakeTemplateAddinM = .prpReturnValue
            End With

        End Using

    End Function

    Private Sub GP_ShowForm()
        Dim strText As String
        Dim intIx1 As Integer
        ' Counts matches from -1, so after the loop it equals the number of matches minus one, and
        ' ReDim to -1 yields an empty index array.
        Dim intIx2 As Integer = -1

        '作成元ファイル名の表示
        strText = System.IO.Path.GetFileName(g_strBookFullname)
        TXT_SRC_FILENAME.Text = strText

        'マスタ・テーブル・インデックス配列の初期化
        ReDim g_tblIx(intIx2)

        '作成先ファイル名コントロール作成
        With LST_DST_FILENAME
            Dim objItems As System.Windows.Forms.CheckedListBox.ObjectCollection = .Items
            ' Clearing first keeps a repeated Shown from appending duplicate rows.
            If objItems.Count <> 0 Then
                objItems.Clear()
            End If

            '作成元ファイル名が一致するマスタを抽出
            For intIx1 = 0 To g_tblMakeExcelData.GetUpperBound(0)
                ' Compares with the file name only, e.g. a path ending in Book1.xlsx matches
                ' master rows whose SrcFilename is Book1.xlsx.
                If g_tblMakeExcelData(intIx1).SrcFilename = strText Then
                    intIx2 = intIx2 + 1
                    ReDim Preserve g_tblIx(intIx2)
                    g_tblIx(intIx2) = intIx1
                    objItems.Add(g_tblMakeExcelData(intIx1).DstFilename)
                End If
            Next intIx1
        End With

        '行数によりフォームのタイトルとラベル表示を切り分ける
        If intIx2 > 0 Then
            'フォームのタイトル
            Me.Text = "パラメータの選択"

            'ラベル表示
            LBL_DST_FILENAME2.Visible = True
            ' Two or more matches (intIx2 of 1 or more) switch to selection mode; with one match
            ' that row is pre-checked so OK can proceed directly.
            LNK_SEL_ALL.Visible = True
        Else
            'フォームのタイトル
            Me.Text = "パラメータの確認"

            'ラベル非表示
            LBL_DST_FILENAME2.Visible = False

            '単一ファイルも選択待ちを行う
            LST_DST_FILENAME.SetItemChecked(0, True) 'checked

            '全て選択を行うリンク消去
            LNK_SEL_ALL.Visible = False
        End If

    End Sub
#End Region
#Region "プロパティ"
    '【機能】　対象のBook Write
    Friend WriteOnly Property prpBookFullname() As String
        Set(ByVal value As String)
            ' Read by GP_ShowForm during Shown and copied into every work-table entry, so it has
            ' to be set before the dialog is displayed.
            g_strBookFullname = value
        End Set
    End Property
    '【機能】　リターンコードReadOnly
    Friend ReadOnly Property prpReturnValue() As Boolean
        Get
            Return g_blnReturnValue
        End Get
    End Property
    Public ReadOnly Property prpFormProgTitle() As String
        Get
            Return "Excelテンプレート・アドイン作成"
        End Get
    End Property
#End Region
End Class
