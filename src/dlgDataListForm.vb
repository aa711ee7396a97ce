' Shows registered parameter entries, each an index into g_tblMakeExcelData, as rows of the
' DGV_ICHIRAN grid, and opens an entry dialog for the row picked by click or Enter. GP_ShowForm
' rebuilds the grid from FP_GetItemNoList using the shared search fields, which the search menu,
' the clear menu and the Shown event set. Those same fields are passed on to the Excel export
' dialog. Column widths, column order, window bounds and window state are read from My.Settings in
' the constructor and Load, and written back in FormClosed. Every user handler acts only when
' g_blnEnabledODC is True, and it first asks g_objOmitDoubleClick whether the input is a repeated
' click.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Friend Class dlgDataListForm
    Const g_cnsDGVColumnMAX As Integer = 6

    ''' <summary>
    ''' Double-click guard shared by every handler. Code sets OmitDoubleClick to True before it
    ''' opens a dialog or rebuilds the grid, and Shown sets Shown to True once the form is visible.
    ''' </summary>
    Dim g_objOmitDoubleClick As clsOmitDoubleClick2
    ''' <summary>
    ''' Passed to the guard's constructor; each click, key and menu handler does nothing unless this
    ''' is True, including the cancel button's Close.
    ''' </summary>
    Dim g_blnEnabledODC As Boolean = False

    ''' <summary>
    ''' Widths as declared in the constructor, captured before the saved widths are applied, so the
    ''' column reset menu can return to them.
    ''' </summary>
    Dim g_tblDefaultColumnWidth() As Integer    'デフォルトで定義された列幅配列

    ''' <summary>
    ''' These four fields are the search state. Shown and the clear menu reset them to "no search",
    ''' the search dialog overwrites them only on confirmation, and GP_ShowForm and the Excel export
    ''' both read them.
    ''' </summary>
    Dim g_blnUseSearch As Boolean = False       '検索を使用するか？
    Dim g_intSearchColInfo As Integer = -1      '検索対象の列情報
    Dim g_intSearchMode As Integer = -1         '検索モード
    Dim g_strSearchNaiyou As String = ""        '検索内容
    '---------------------------------------------------------------------------
    '	クラス	：	dlgDataListForm
    '	機能	：	登録済みパラメータ一覧表示フォーム
    '---------------------------------------------------------------------------
    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Not Me.DesignMode Then
            ' Built only at run time, so the designer never runs the guard or touches My.Settings.
            g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, True, g_blnEnabledODC)
            ' Starts empty; each GP_SetColumnInfo call appends one column, so call order fixes
            ' column order. GP_EditDGVRow writes cells 0 to 6 by position, so any change here must
            ' be matched there.
            Dim typDGVColInfo() As g_typDGVColInfo = Nothing
            ' Column 0 carries the hidden table index used by GP_ShowEntryForm. It is hidden
            ' further down but must stay first.
            GP_SetColumnInfo(typDGVColInfo, "IX", 30, DataGridViewContentAlignment.MiddleRight, DataGridViewColumnSortMode.Automatic, "", True)
            GP_SetColumnInfo(typDGVColInfo, "作成元ファイル", 150, DataGridViewContentAlignment.MiddleLeft, DataGridViewColumnSortMode.Automatic, "", True)
            GP_SetColumnInfo(typDGVColInfo, "タイプ", 80, DataGridViewContentAlignment.MiddleLeft, DataGridViewColumnSortMode.Automatic, "", True)
            GP_SetColumnInfo(typDGVColInfo, "作成先ファイル", 150, DataGridViewContentAlignment.MiddleLeft, DataGridViewColumnSortMode.Automatic, "", True)
            GP_SetColumnInfo(typDGVColInfo, "PW", 30, DataGridViewContentAlignment.MiddleCenter, DataGridViewColumnSortMode.Automatic, "", True)
            GP_SetColumnInfo(typDGVColInfo, "初期化マクロブック", 200, DataGridViewContentAlignment.MiddleLeft, DataGridViewColumnSortMode.Automatic, "", True)
            GP_SetColumnInfo(typDGVColInfo, "更新日時", 145, DataGridViewContentAlignment.MiddleLeft, DataGridViewColumnSortMode.Automatic, "", True)

            ' Must run before the saved widths are applied on the next step, or the reset menu
            ' would restore the user's widths instead of these.
            g_tblDefaultColumnWidth = FP_GetDefaultColumnWidth(typDGVColInfo)

            Call GP_AdjustColumnWidth(typDGVColInfo, My.Settings.DataList_Width)

            Call GP_InitDataGridView1(DGV_ICHIRAN, typDGVColInfo, 1, 20, DataGridViewSelectionMode.FullRowSelect, True, True, True, False, False, Nothing, Nothing, False, True)

            ' Hidden only after the grid is built, so the column still exists and keeps its value
            ' for index lookups.
            DGV_ICHIRAN.Columns(0).Visible = False

            ' Restores the user's column order after all columns exist. Cell access elsewhere uses
            ' the column index, so reordering on screen does not move the data.
            Call GP_AdjustDGVColumnDisplayIndex(DGV_ICHIRAN, My.Settings.DataList_DisplayIndex)

            GP_AdjustFormSizeByDpi(Me)

            ' Header clicks go to DGV_ColumnHeaderMouseClick, which is wired here rather than with
            ' Handles.
            AddHandler DGV_ICHIRAN.ColumnHeaderMouseClick,
                                    AddressOf DGV_ColumnHeaderMouseClick
        End If
    End Sub
    '---------------------------------------------------------------------------
    '	機能	：	フォームが閉じる時
    '---------------------------------------------------------------------------
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Mirrors the constructor and Load: widths, display order and bounds written here are read
        ' back the next time the form is created.
        With My.Settings
            .DataList_Width = FP_GetDGVColumnWidth(DGV_ICHIRAN)
            .DataList_DisplayIndex = FP_GetDGVColumnDisplayIndex(DGV_ICHIRAN)

            ' Bounds taken while maximized or minimized would be the full screen or an icon
            ' position, so only Normal bounds overwrite the stored ones.
            If Me.WindowState = FormWindowState.Normal Then       '前回、アイコン化した場合は残さない。
                .DataList_FormSize = Me.Size
                .DataList_FormLocation = Me.Location
            End If
            ' Stored in every case; Load then declines to restore a Minimized value.
            .DataList_WindowState = Me.WindowState
        End With
    End Sub
    '---------------------------------------------------------------------------
    '	機能	：	登録済みパラメータ一覧表示フォームがロードされた時
    '---------------------------------------------------------------------------
    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        With My.Settings
            ' Places the form relative to its owner using the saved location and size, with the
            ' current size also passed in.
            Call GP_FormAdjustLocationSize2(Me, Me.Owner, .DataList_FormLocation, .DataList_FormSize, Me.Size)
        End With
        ' All three menus start hidden. GP_ShowForm later shows the clear menu only when a search
        ' is active, and the Excel and bulk-change menus only when at least one row is listed.
        MNU_KAIJO.Visible = False      '検索解除機能無効
        MNU_EXCEL.Visible = False      'EXCELファイル作成機能無効
        MNU_CHG_REF.Visible = False      '参照形式一括変更機能無効

        ' The state is applied after the saved location and size are set, so leaving a maximized
        ' state returns to those bounds. A minimized state is not restored: the modal list would
        ' open as an icon.
        If My.Settings.DataList_WindowState <> FormWindowState.Minimized Then
            Me.WindowState = CType(My.Settings.DataList_WindowState, FormWindowState)
        End If
    End Sub
    '---------------------------------------------------------------------------
    '	機能	：	登録済みパラメータ一覧表示フォームが表示された時
    '---------------------------------------------------------------------------
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Each showing of the form starts with no search, so the first list is the full one.
        g_blnUseSearch = False          '検索無効（検索対象の列情報は無視する）
        g_intSearchColInfo = -1         '指定なし
        g_intSearchMode = -1            '指定なし
        g_strSearchNaiyou = String.Empty  '指定なし
        MNU_KAIJO.Visible = False      '検索解除機能無効
        If Me.StartPosition <> FormStartPosition.Manual Then
            Me.StartPosition = FormStartPosition.Manual
        End If
        ' First fill of the grid; it happens here rather than in Load, so the form is already on
        ' screen while the processing panel is shown.
        GP_ShowForm()
        ' From here on the guard treats the form as visible.
        g_objOmitDoubleClick.Shown = True
    End Sub

    '---------------------------------------------------------------------------
    '	機能	：	キャンセルボタンをクリックされた時
    '---------------------------------------------------------------------------
    Private Sub BTN_CANCEL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_CANCEL.Click
        ' The close happens only inside this check, so the form does not close from this button
        ' while the flag is False.
        If g_blnEnabledODC Then
            If g_objOmitDoubleClick.CheckDoubleClick(True) Then
                Exit Sub                            'ボタンのダブルクリックと予想される場合は無視する
            End If
            Me.Close()
        End If
    End Sub
    '---------------------------------------------------------------------------
    '	機能	：	DGV_ICHIRAN
    '---------------------------------------------------------------------------
    Private Sub DGV_ICHIRAN_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DGV_ICHIRAN.KeyUp
        ' The grid acts on Ctrl+C before key up, so clearing the clipboard here removes anything
        ' copied from the grid, not just the hidden index column.
        If e.Control AndAlso e.KeyCode = Keys.C Then
            Call Clipboard.Clear()                      'クリップボードをクリアする（→ 表示されていない先頭列データをコピーさせない）
        End If
    End Sub
    '---------------------------------------------------------------------------
    '	機能	：	DGV_ICHIRAN
    '---------------------------------------------------------------------------
    Private Sub DGV_ICHIRAN_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV_ICHIRAN.CellClick
        If g_blnEnabledODC Then
            If g_objOmitDoubleClick.CheckDoubleClick(True) Then
                Exit Sub                            'ボタンのダブルクリックと予想される場合は無視する
            End If
            ' A click on the column header arrives with RowIndex -1 and is ignored by the check
            ' below.
            Dim intCelClickRow As Integer = e.RowIndex
            If intCelClickRow >= 0 AndAlso
                 DGV_ICHIRAN.SelectedRows.Count <> 0 Then
                ' Set before the modal entry dialog opens, so that a second click landing after it
                ' closes is treated as part of the same action.
                g_objOmitDoubleClick.OmitDoubleClick = True
                GP_ShowEntryForm(intCelClickRow)
            End If
        End If
    End Sub
    '---------------------------------------------------------------------------
    '	機能	：	DGV_ICHIRAN
    '---------------------------------------------------------------------------
    Private Sub DGV_ICHIRAN_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DGV_ICHIRAN.KeyDown
        If g_blnEnabledODC Then
            If g_objOmitDoubleClick.CheckDoubleClick(True) Then
                Exit Sub                            'ボタンのダブルクリックと予想される場合は無視する
            End If
            Dim intCelClickRow As Integer = 0
            ' Only plain Enter opens the entry dialog; Shift+Enter and other keys go to the grid
            ' as usual.
            If e.KeyCode = Keys.Enter AndAlso Not e.Shift AndAlso
                     DGV_ICHIRAN.SelectedCells.Count <> 0 Then
                e.Handled = True
                ' With full-row selection, the first selected cell gives the row of the current
                ' selection.
                intCelClickRow = DGV_ICHIRAN.SelectedCells(0).RowIndex
                If intCelClickRow >= 0 Then
                    g_objOmitDoubleClick.OmitDoubleClick = True
                    GP_ShowEntryForm(intCelClickRow)
                End If
            End If
        End If
    End Sub

    Private Sub DGV_ICHIRAN_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles DGV_ICHIRAN.Leave
        ' Focus leaving the grid clears its current cell.
        DGV_ICHIRAN.CurrentCell = Nothing
    End Sub

    '---------------------------------------------------------------------------
    '	機能	：	列設定をリセットメニューが押された時
    '---------------------------------------------------------------------------
    Private Sub MNU_COL_RESET_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_COL_RESET.Click
        If g_blnEnabledODC Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                Exit Sub                            'ボタンのダブルクリックと予想される場合は無視する
            End If
            ' Resets the column changes using the widths captured in the constructor, with the
            ' form title passed for the reset dialog.
            Call GP_ResetDGVColumnChange(Me, DGV_ICHIRAN, g_tblDefaultColumnWidth, prpFormProgTitle, False)
        End If
    End Sub

    '---------------------------------------------------------------------------
    '	機能	：	検索メニューが押された時
    '---------------------------------------------------------------------------
    Private Sub MNU_KENSAKU_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_KENSAKU.Click
        If g_blnEnabledODC Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                Exit Sub                            'ボタンのダブルクリックと予想される場合は無視する
            End If
            ' The dialog receives the current criteria so it can show them. They are copied back
            ' only when prpReturnValue is True; on cancel the method exits before GP_ShowForm, so
            ' the list and the search state stay as they were.
            Using dlgSearchForm As New dlgSearchForm
                With dlgSearchForm
                    .prpUseSearch = g_blnUseSearch
                    .prpSearchColInfo = g_intSearchColInfo
                    .prpSearchMode = g_intSearchMode
                    .prpSearchNaiyou = g_strSearchNaiyou        '検索したい内容
                    .ShowDialog(Me)
                    If Not .prpReturnValue Then
                        Exit Sub
                    End If
                    g_blnUseSearch = .prpUseSearch
                    g_intSearchColInfo = .prpSearchColInfo
                    g_intSearchMode = .prpSearchMode
                    g_strSearchNaiyou = .prpSearchNaiyou        '検索したい内容
                End With
            End Using
            ' Rebuilds the list with the new criteria, which also shows the clear menu when the
            ' search is active.
            GP_ShowForm()
        End If
    End Sub
    '---------------------------------------------------------------------------
    '	機能	：	検索解除メニューが押された時
    '---------------------------------------------------------------------------
    Private Sub MNU_KAIJO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_KAIJO.Click
        If g_blnEnabledODC Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                Exit Sub                            'ボタンのダブルクリックと予想される場合は無視する
            End If
            ' Same reset as Shown; the rebuild then lists every entry and hides this menu again.
            g_blnUseSearch = False          '検索無効（検索対象の列情報は無視する）
            g_intSearchColInfo = -1         '指定なし
            g_intSearchMode = -1            '指定なし
            g_strSearchNaiyou = String.Empty  '指定なし
            GP_ShowForm()
        End If
    End Sub
    '----------------------------------------------------------------------------
    '	機能	：	Excel出力メニューが押された時
    '----------------------------------------------------------------------------
    Private Sub MNU_EXCEL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_EXCEL.Click
        If g_blnEnabledODC Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                Exit Sub                            'ボタンのダブルクリックと予想される場合は無視する
            End If
            Dim strMessage As String
            strMessage = "表示中の一覧をExcelに出力します。" & vbCrLf &
                            vbCrLf &
                            "よろしいですね？"
            Dim dlgRet As DialogResult = MessageBox2.DialogShowEx(Me, strMessage, g_cnsExcelMessageGuide, g_tblExcelButtonText, prpFormProgTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            ' Yes and No both export and Cancel does nothing. For example, Yes sets prpNewInstance
            ' to True and No sets it to False, per the existing comment on that line.
            If dlgRet = DialogResult.Yes OrElse
               dlgRet = DialogResult.No Then
                g_objOmitDoubleClick.OmitDoubleClick = True
                Using dlgShowExcelForm As New dlgShowExcelForm
                    ' The export gets the same criteria that produced the visible list, so it
                    ' covers the entries shown.
                    dlgShowExcelForm.prpUseSearch = g_blnUseSearch          '検索を使用するか？
                    dlgShowExcelForm.prpSearchColInfo = g_intSearchColInfo  '検索対象の列情報
                    dlgShowExcelForm.prpSearchMode = g_intSearchMode        '検索モード
                    dlgShowExcelForm.prpSearchNaiyou = g_strSearchNaiyou    '検索内容
                    dlgShowExcelForm.prpExcelTemplateNew = True     '新規Excelテンプレートか？
                    dlgShowExcelForm.prpNewInstance = (dlgRet = DialogResult.Yes)    '新しいプロセスで生成するか？
                    Call dlgShowExcelForm.ShowDialog(Me)
                End Using
            End If
        End If
    End Sub
    '----------------------------------------------------------------------------
    '	機能	：	参照形式(Excel)一括変更メニューが押された時
    '----------------------------------------------------------------------------
    Private Sub MNU_CHG_REF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MNU_CHG_REF.Click
        If g_blnEnabledODC Then
            If g_objOmitDoubleClick.CheckDoubleClick(False) Then
                Exit Sub                            'ボタンのダブルクリックと予想される場合は無視する
            End If
            ' The reference style dialog gets no state from this form; it is opened only when the
            ' list has rows, because the menu is hidden otherwise.
            Using dlgChangeReferenceStyle As New dlgChangeReferenceStyle            '参照形式変更
                Call dlgChangeReferenceStyle.ShowDialog(Me)
            End Using
        End If
    End Sub

    '---------------------------------------------------------------------------
    '	機能	：	表示する
    '	引数	：	なし
    '	戻値	：	なし
    '---------------------------------------------------------------------------
    Private Sub GP_ShowForm()
        '-------------------------------------------------------------------
        '一覧表示によるSELECT
        '-------------------------------------------------------------------
        Call GP_SetDataGridViewEnabled(False)
        ' Raised before the rebuild, so clicks queued during a long fill are treated as repeats.
        g_objOmitDoubleClick.OmitDoubleClick = True
        '---------------------------------------------------------------------------
        Dim tblItemNo() As Integer = FP_GetItemNoList(g_blnUseSearch,       '検索を使用するか？
                                                      g_intSearchColInfo,   '検索対象の列情報
                                                      g_intSearchMode,      '検索モード
                                                      g_strSearchNaiyou     '検索したい内容
                                                      )
        ' The clear menu is visible exactly while a search is in use.
        MNU_KAIJO.Visible = g_blnUseSearch
        Dim intDataCount As Integer = 0
        With DGV_ICHIRAN
            ' One row per returned index, in the returned order. For example, indexes {3, 7} give
            ' grid rows 0 and 1 with hidden values 3 and 7, and the status reads "(2件)". A
            ' zero-length array has an upper bound of -1, so no rows are added and the count stays
            ' 0.
            For intNewRow As Integer = 0 To tblItemNo.GetUpperBound(0)
                intDataCount += 1                'データ件数（0件～）
                .Rows.Add()
                Call GP_EditDGVRow(intNewRow, tblItemNo(intNewRow))        '一覧を更新する
            Next
        End With

        STS_KENSU.Text = "(" & intDataCount.ToString() & "件)"
        ' Both menus are hidden when the list is empty.
        MNU_EXCEL.Visible = (intDataCount <> 0)
        MNU_CHG_REF.Visible = (intDataCount <> 0)

        ' The grid is shown again only after every row has been filled.
        Call GP_SetDataGridViewEnabled(True)
    End Sub

    '---------------------------------------------------------------------------
    '	機能	：	一覧の１行を編集する
    '	引数	：	intRow	: 行Index
    '			：	intIX	: g_tblMakeExcelDataのIndex
    '	戻値	：	なし
    '---------------------------------------------------------------------------
    Private Sub GP_EditDGVRow(ByVal intRow As Integer, ByVal IX As Integer)
        ' IX is a position in g_tblMakeExcelData; row intRow must already exist in the grid.
        Dim typMakeExcelData As g_typMakeExcelData = g_tblMakeExcelData(IX)       'パラメータ格納用ワーク
        Dim dgvRow As DataGridViewRow = DGV_ICHIRAN.Rows(intRow)    'DataGridViewの１行を示す
        With dgvRow.Cells
            ' Stored as an Integer but read back through CStr and Integer.Parse in
            ' GP_ShowEntryForm.
            .Item(0).Value = IX

            .Item(1).Value = typMakeExcelData.SrcFilename   '作成元ファイル名
            ' DstType is used directly as an index into g_tblDstType to get the displayed type
            ' name.
            .Item(2).Value = g_tblDstType(typMakeExcelData.DstType)         'タイプ
            ' A name that contains g_cnsYen is shown as just its file name part via
            ' Path.GetFileName; any other name is shown as stored.
            If typMakeExcelData.DstFilename.Contains(g_cnsYen) Then
                .Item(3).Value = System.IO.Path.GetFileName(typMakeExcelData.DstFilename)     '作成先ブック
            Else
                .Item(3).Value = typMakeExcelData.DstFilename     '（書式フェリング）
            End If
            ' A mark is shown when either password field is non-empty; the passwords themselves
            ' are never put in the grid.
            If typMakeExcelData.DstPassword.Length <> 0 OrElse
               typMakeExcelData.DstPassword2.Length <> 0 Then
                .Item(4).Value = "○"                    'パスワード
            Else
                .Item(4).Value = String.Empty                    'パスワード
            End If
            If typMakeExcelData.InitFilename.Contains(g_cnsYen) Then
                .Item(5).Value = System.IO.Path.GetFileName(typMakeExcelData.InitFilename)     '初期化マクロブック
            Else
                .Item(5).Value = typMakeExcelData.InitFilename     '（書式フェリング）
            End If

            ' Uses a fixed format, so the text for a given time is the same whatever the culture
            ' settings.
            .Item(6).Value = typMakeExcelData.UpdateTime.ToString("yyyy/MM/dd HH:mm:ss")      'ファイルの更新日時
        End With
    End Sub

    '---------------------------------------------------------------------------
    '	機能	：	登録済み一覧表示を選択した時
    '	引数	：	intRow
    '---------------------------------------------------------------------------
    Private Sub GP_ShowEntryForm(ByVal intRow As Integer)   '登録データ確認/
        ' Reads the hidden column 0, not the grid row number, because sorting by a header moves
        ' rows away from their table order.
        Dim tblIx As Integer = Integer.Parse(CStr(DGV_ICHIRAN.Rows(intRow).Cells(0).Value))     '０列目はインデックス
        Using dlgForm As New dlgDataEntryForm   '登録済みデータ参照・編集・削除
            With dlgForm
                .prpTblIx = tblIx
                .prpBookFullname = ""
                Call .ShowDialog(Me)
                ' Any update mode other than these two leaves the grid as it is.
                Select Case .prpUpdateMode
                    Case eUPDATE_MODE.Henkou    '登録データ更新あり
                        ' Redraws only this row from the table entry, keeping its position in the
                        ' grid.
                        GP_EditDGVRow(intRow, tblIx)                        '一覧の１行を編集する
                    Case eUPDATE_MODE.Delete    '登録データを削除する
                        With DGV_ICHIRAN
                            ' Removing the row shifts the rows below it up, so intRow is not used
                            ' again after this.
                            .Rows.RemoveAt(intRow)              '一覧のレコードを削除する
                            Dim tblIxTemp As Integer = 0

                            ' Every remaining row whose hidden index is above the deleted one is
                            ' lowered by one. For example, deleting index 4 turns 5 into 4 and 9
                            ' into 8, while 2 stays 2.
                            For i As Integer = 0 To .Rows.Count - 1
                                tblIxTemp = Integer.Parse(CStr(.Rows(i).Cells(0).Value))
                                If tblIxTemp > tblIx Then
                                    .Rows(i).Cells(0).Value = tblIxTemp - 1
                                End If
                            Next
                        End With
                End Select
            End With
        End Using
    End Sub
    '----------------------------------------------------------------------------
    '	機能	：	DataGridView表示可(True)/不可(False)にする
    '	引数	：	blnEnabled	:	True : 表示可　False : 表示不可
    '	戻値	：	なし
    '----------------------------------------------------------------------------
    Private Sub GP_SetDataGridViewEnabled(ByVal blnVisible As Boolean)
        ' Hiding: the processing panel is centred over the grid first, then the rows are cleared
        ' and the grid is hidden while GP_ShowForm refills it.
        If Not blnVisible Then
            Call GP_SetPosSyorityu()
            With DGV_ICHIRAN
                If .Rows.Count > 0 Then
                    .Rows.Clear()
                End If

                '詳細の項目で削除すると画像が表示されないため
                .Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                ' Scroll bars are removed along with the rows and restored when the grid is shown
                ' again.
                .ScrollBars = ScrollBars.None
                .Visible = False
            End With
        Else
            With DGV_ICHIRAN

                .Visible = True
                .ScrollBars = ScrollBars.Both
                ' Forces the grid to paint now instead of waiting for the message loop.
                .Refresh()      '即座に描画
            End With
        End If
        ' Repaints the whole form, including the processing panel, in either direction.
        Call Me.Refresh()                               'このフォームも描画
    End Sub
    '----------------------------------------------------------------------------
    '	機能	：	処理中Panel位置調整
    '----------------------------------------------------------------------------
    Private Sub GP_SetPosSyorityu()
        ' Centres the panel on the grid using integer division. For example, a grid at Left 10 and
        ' Width 600 with a panel of Width 200 gives X = 10 + (600 - 200) \ 2 = 210; Y is worked
        ' out the same way from Top and Height.
        With PNL_SYORITYU
            .Location = New Point(DGV_ICHIRAN.Left + (DGV_ICHIRAN.Width - .Width) \ 2,
                                  DGV_ICHIRAN.Top + (DGV_ICHIRAN.Height - .Height) \ 2
                                  )
            .Refresh()
        End With
    End Sub
    ' フォームタイトル
    Public ReadOnly Property prpFormProgTitle() As String          ' フォームタイトル
        Get
            ' Title text passed to the column reset and to the Excel confirmation message box.
            Return "Excelテンプレート・アドイン作成"
        End Get
    End Property

End Class
