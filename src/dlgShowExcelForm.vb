' Runs a one-shot Excel export. The caller sets the filter and template options through the
' write-only properties, shows the dialog, and reads prpReturnValue after it closes. When the form
' is shown, Form_Shown creates an Excel helper, calls GP_MakeExcelSheet, and then closes the form
' whatever the outcome. GP_MakeExcelSheet gets the selected row indices from FP_GetItemNoList and
' opens a workbook from the template beside the executable. It then copies nine columns per
' selected entry of g_tblMakeExcelData into one array and writes that array to the first worksheet
' in a single range assignment.
Imports System.Runtime.InteropServices


Friend Class dlgShowExcelForm
#Region " 定数宣言 "

    '-------------------------------------------------------------------------------
    '   定数宣言
    '-------------------------------------------------------------------------------

    Private Const g_cnsExcelTemplate As String = "prnMakeExcelTool1.xlt"           'テンプレート(Excel97-2003形式)
    ''' <summary>
    ''' Both templates are looked up in the application's directory, and g_blnExcelTemplateNew picks
    ''' which one is opened.
    ''' </summary>
    Private Const g_cnsExcelTemplateN As String = "prnMakeExcelTool1.xltx"          'テンプレート(Excel2007以降形式)

#End Region

#Region " 変数宣言 "

    '-------------------------------------------------------------------------------
    '   変数宣言
    '-------------------------------------------------------------------------------

    Private g_blnUseSearch As Boolean = False                                       'W:条件使用フラグ
    ''' <summary>
    ''' The three search values keep these defaults unless set, and are handed to FP_GetItemNoList
    ''' together with g_blnUseSearch.
    ''' </summary>
    Private g_intSearchColInfo As Integer = -1                                      'W:検索開始列番号
    Private g_intSearchMode As Integer = -1                                         'W:検索条件
    Private g_strSearchNaiyou As String = ""                                        'W:検索内容

    ''' <summary>
    ''' True, the default, opens the .xltx template; False opens the .xlt one.
    ''' </summary>
    Private g_blnExcelTemplateNew As Boolean = True                                 'W:テンプレートファイル(Excel2007形式)
    ''' <summary>
    ''' Passed unchanged to clsExcel.GetWorkbook as its sixth argument when the workbook is opened.
    ''' </summary>
    Private g_blnNewInstance As Boolean = False                                     'W:EXCEL.EXEをプロセスに載せる

    ''' <summary>
    ''' Reset to 0 at the start of each export and set to 1 only after every sheet write succeeded,
    ''' so each early exit leaves it at 0.
    ''' </summary>
    Private g_intReturnValue As Integer = 0                                         'W:戻り値

#End Region

#Region " コンストラクタ "

    Friend Sub New()

        InitializeComponent()

        'DPIに合わせてフォームサイズを調整
        If Not Me.DesignMode Then
            ' Skipped in the designer, so the design-time size is left as drawn.
            Call GP_AdjustFormSizeByDpi3(Me)
        End If

    End Sub

#End Region

#Region " イベント処理 "

    '-------------------------------------------------------------------------------
    '   ＩＣＯＭインスタンス
    '-------------------------------------------------------------------------------

    ''' <summary>
    ''' フォーム起動処理(Excel作成モード)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
               Handles MyBase.Shown

        ' Lets pending messages, such as painting the just-shown form, run before the long Excel
        ' work blocks the UI thread.
        Application.DoEvents()

        'Excel操作クラスをインスタンス
        Using objExcel As New clsAboutExcel4(Me, False)

            'Excelシート作成
            Call GP_MakeExcelSheet(objExcel)
        End Using

        'Form終了
        Me.Close()

    End Sub

#End Region

#Region " プロパティ "

    '-------------------------------------------------------------------------------
    '   プロパティ(設定)
    '-------------------------------------------------------------------------------

    Friend WriteOnly Property prpUseSearch() As Boolean
        Set(ByVal value As Boolean)
            g_blnUseSearch = value
        End Set
    End Property

    Friend WriteOnly Property prpSearchColInfo() As Integer
        Set(ByVal value As Integer)
            g_intSearchColInfo = value
        End Set
    End Property
    Friend WriteOnly Property prpSearchMode() As Integer
        Set(ByVal value As Integer)
            g_intSearchMode = value
        End Set
    End Property
    Friend WriteOnly Property prpSearchNaiyou() As String
        Set(ByVal value As String)
            g_strSearchNaiyou = value
        End Set
    End Property

    Friend WriteOnly Property prpExcelTemplateNew() As Boolean
        Set(ByVal value As Boolean)
            g_blnExcelTemplateNew = value
        End Set
    End Property

    Friend WriteOnly Property prpNewInstance() As Boolean
        Set(ByVal value As Boolean)
            g_blnNewInstance = value
        End Set
    End Property

    '-------------------------------------------------------------------------------
    '   プロパティ(取得)
    '-------------------------------------------------------------------------------

    Friend ReadOnly Property prpReturnValue() As Integer
        Get
            ' Read after the dialog has closed: 1 means the sheet was written, 0 means Excel could
            ' not be opened, the sheet could not be found, or the write failed.
            prpReturnValue = g_intReturnValue
        End Get
    End Property

    Public ReadOnly Property prpFormProgTitle() As String
        Get
            ' The same text is used as the caption of the failure message box.
            Return "Excelテンプレート・アドイン作成"
        End Get
    End Property

#End Region

#Region " メソッド "

    '-------------------------------------------------------------------------------
    '   Excelシート作成処理
    '-------------------------------------------------------------------------------

    ''' <summary>
    ''' Excelシート作成処理
    ''' </summary>
    ''' <param name="clsExcel"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub GP_MakeExcelSheet(ByRef clsExcel As clsAboutExcel4)

        Dim intMax As Integer
        Dim intGrid As Integer
        ' Runs one ahead of intGrid, so it is the 1-based count of items done, which the progress
        ' bar shows.
        Dim intDataCnt As Integer
        Dim intRow As Integer
        Dim intLastRow As Integer
        Dim intLastColumn As Integer

        Dim objXls_Application As Object = Nothing
        Dim objXls_WorkBook As Object = Nothing
        Dim strReadFileName As String
        Dim intItemNoList As Integer()
        Dim objDataSet As Object(,)
        Dim objXls_WorkSheets As Object = Nothing
        Dim objXls_WorkSheet As Object = Nothing

        ' Cleared first so that a reused form does not report an earlier success.
        g_intReturnValue = 0

        'ステータスラベル設定
        StatusLabel1.Text = "データを抽出しています．．．．"
        Me.Refresh()

        'シート作成対象データインデックス取得
        intItemNoList = FP_GetItemNoList(g_blnUseSearch, g_intSearchColInfo, g_intSearchMode, g_strSearchNaiyou)

        'ステータスラベル設定
        StatusLabel1.Text = "Excelを起動しています．．．．"
        StatusStrip1.Refresh()
        ' The template path is built from the application directory, so the template file must sit
        ' beside the executable.
        With My.Application.Info
            If g_blnExcelTemplateNew Then
                'Excel2007形式テンプレート読み込み
                strReadFileName = IO.Path.Combine(.DirectoryPath, g_cnsExcelTemplateN)        'テンプレート読み込み
            Else
                'Excel97-2003形式テンプレート読み込み
                strReadFileName = IO.Path.Combine(.DirectoryPath, g_cnsExcelTemplate)         'テンプレート読み込み
            End If

        End With

        '「新しいテンプレートファイルから開く」
        If clsExcel.GetWorkbook(strReadFileName, objXls_Application, _
                                objXls_WorkBook, 0, True, g_blnNewInstance, True, True) = False Then
            ' Nothing has been opened yet, so there is nothing to clean up, and the return value
            ' stays 0.
            Exit Sub
        End If

        clsExcel.ExcelStopScreenUpdate(objXls_Application)

        'ステータスラベル設定
        StatusLabel1.Text = "Excelに展開しています．．．．"
        StatusStrip1.Refresh()

        '展開データ作成
        intDataCnt = 0
        ' The upper bound is one less than the item count. Five selected items give 4, and none
        ' gives -1, which makes a 0-by-9 array and a progress maximum of 0.
        intMax = intItemNoList.GetUpperBound(0)
        ReDim objDataSet(intMax, 8)
        '★データシート行数
        Me.PRB_SYORITYU.Maximum = intMax + 1

        For intGrid = 0 To intMax

            intDataCnt = intDataCnt + 1
            Call GP_SetProgressBarValue(Me.PRB_SYORITYU, intDataCnt)
            ' intRow indexes g_tblMakeExcelData, while intGrid is the output position. The NO
            ' column therefore counts 1, 2, 3 in output order whatever the table indices are.
            intRow = intItemNoList(intGrid)

            ' The nine array columns map to sheet columns A to I. The two password columns and the
            ' read-only column become a circle mark or an empty string. UpdateTime is stored as an
            ' OLE Automation date number so Excel shows it with the column-9 format set below.
            With g_tblMakeExcelData(intRow)

                '★NO(1列目)
                objDataSet(intGrid, 0) = intGrid + 1
                '★設定ファイル名(2列目)
                objDataSet(intGrid, 1) = .SrcFilename
                '★出力形式(3列目)
                objDataSet(intGrid, 2) = g_tblDstType(.DstType)
                '★出力ファイル名(4列目)
                objDataSet(intGrid, 3) = .DstFilename
                '★パスワード(5列目)
                objDataSet(intGrid, 4) = IIf(.DstPassword.Length <> 0, "○", String.Empty)
                '★パスワード(6列目)
                objDataSet(intGrid, 5) = IIf(.DstPassword2.Length <> 0, "○", String.Empty)
                '★読取専用(7列目)
                objDataSet(intGrid, 6) = IIf(.DstReadOnly, "○", String.Empty)
                '★起動時実行マクロ(8列目)
                objDataSet(intGrid, 7) = .InitFilename
                '★最終更新(9列目)
                objDataSet(intGrid, 8) = .UpdateTime.ToOADate()

            End With

        Next intGrid

        ' Forces the bar to its maximum, which is 0 for an empty list.
        Call GP_SetProgressBarValue(Me.PRB_SYORITYU, intMax + 1)

        'ステータスラベル設定
        LBL_SYORITYU.Text = "終了処理中です．．．．(お待ち下さい)"
        LBL_SYORITYU.Refresh()

        'シート確定
        If clsExcel.GetWorksheet(objXls_WorkBook, objXls_WorkSheets, objXls_WorkSheet, _
                                    String.Empty, 1, True) = False Then
            ' Hands the application and workbook to the same helper the normal path uses, but with
            ' False as the third argument. The return value stays 0.
            clsExcel.SuspendExcelProc(objXls_Application, objXls_WorkBook, False, False)
            Exit Sub
        End If

        ' Data starts at row 3, so the last row is the item count plus 2, which is intMax + 3. For
        ' example, 5 items give row 7.
        intLastRow = intMax + 3
        intLastColumn = 9

        Try
            '------------◆
            With objXls_WorkSheet

                ' The array (intMax + 1 rows by 9 columns) lands on rows 3 to intMax + 3 and
                ' columns 1 to 9; e.g. 5 items give intMax 4, so cells A3:I7. An empty list (intMax
                ' -1) writes no row, since rows 3 to 2 would reach the header row.
                If intMax >= 0 Then .Range(.Cells(3, 1), .Cells(intLastRow, intLastColumn)).Value = objDataSet

                '日付の表示形式
                .Cells(1, 9).EntireColumn.NumberFormatLocal = "yyyy/MM/dd hh:mm"

                '印刷時のヘッダー/フッター位置設定
                Try

                    ' Errors from page setup are swallowed by this inner Try, so they do not mark
                    ' the export as failed.
                    .PageSetup.RightHeader = Today.ToString("yyyy/MM/dd")
                    .PageSetup.PrintArea = .Range(.Cells(3, 1), .Cells(intLastRow, intLastColumn)).Address
                Catch ex As Exception
                End Try

                ' Sets the height for every data row, 3 through intMax + 3 (none for an empty list).
                If intMax >= 0 Then .Range(.Cells(3, 1), .Cells(intLastRow, 1)).EntireRow.RowHeight = 11.25
            End With
            '------------◆

            g_intReturnValue = 1
        Catch ex As Exception
            ' Shows the Excel error text. The Finally block still runs the release and
            ' SuspendExcelProc calls afterwards, and the return value stays 0.
            MessageBox2.DialogShow(Me, _
                               "Excelへの出力に失敗しました。" & vbCrLf & _
                               ex.Message, _
                               "Excelテンプレート・アドイン作成", _
                               MessageBoxButtons.OK, _
                               MessageBoxIcon.Stop, _
                               MessageBoxDefaultButton.Button1)
            Exit Sub
        Finally
            ' Runs on success and on failure alike, so the worksheet reference is released before
            ' the application and workbook are passed to SuspendExcelProc with True as its third
            ' argument.
            clsExcel.ReleaseComObject(objXls_WorkSheet)                            'Objectを解放
            clsExcel.SuspendExcelProc(objXls_Application, objXls_WorkBook, True, False)
        End Try

    End Sub

#End Region

End Class
