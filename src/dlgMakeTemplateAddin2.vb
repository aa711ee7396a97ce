' Builds several Excel template or add-in files in a row with one shared Excel instance, showing
' overall and per-file progress, and closes when done. As in the single-file dialog, the Shown
' handler yields so the form can paint, runs the main procedure, then closes. The main procedure
' opens Excel once through clsAboutExcel4. For each entry of the array set through
' prpMakeExcelData, it creates a fresh clsMakeTemplateAddin, hands it the second progress bar and
' that entry, and calls CreateDstFile. Excel is quit only after the loop, so every file reuses the
' same instance.
Option Explicit On

Friend Class dlgMakeTemplateAddin2

    '--------------------------------------------------------------------------------
    '   コンストラクタ
    '--------------------------------------------------------------------------------
    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Not Me.DesignMode Then
            ' Guarded by DesignMode so the DPI size adjustment never runs while the form is open
            ' in the designer.
            Call GP_AdjustFormSizeByDpi3(Me)
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '   【Formイベント】初期表示
    '-------------------------------------------------------------------------------
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' 画面を隠蔽
        Call Application.DoEvents()

        ' メイン処理
        Call GP_BatchMainProc()

        ' 閉じる
        Call Me.Close()

    End Sub

    '-------------------------------------------------------------------------------
    '   メイン処理
    '-------------------------------------------------------------------------------
    Private Sub GP_BatchMainProc()

        ' Count of entries handled so far; it moves the overall bar from 1 up to the array length.
        Dim lngProcCtr As Integer
        ' Receives the one Excel instance that is shared by every CreateDstFile call in the loop
        ' and released afterwards.
        Dim objExcelInst As Object = Nothing
        Dim objMakeTemplateAddin As clsMakeTemplateAddin
        Dim typMakeExcelData As g_typMakeExcelData

        ' 進捗バーの設定
        PRB_SYORITYU.Maximum = g_tblMakeExcelData.Length

        ' 進捗バーを表示する
        PNL_SYORITYU.Visible = True

        ' Excelインスタンス操作クラスのインスタンス生成
        Using objAboutExcel As New clsAboutExcel4(Me, False)

            ' Excelインスタンスを１つ参照する
            If (objAboutExcel.GetExcelInstance(objExcelInst, True, True) = False) Then
                ' When no Excel instance is available, nothing is built, the Using block still
                ' disposes objAboutExcel, and prpReturnValue stays False.
                Exit Sub
            End If

            ' g_tblMakeExcelData のインスタンスを一件ずつ処理
            For Each typMakeExcelData In g_tblMakeExcelData
                ' テスト用！！
                System.Threading.Thread.Sleep(500)

                ' 進捗状況ゲージ設定
                lngProcCtr += 1
                ' The bar is advanced before the file is built. With three entries, Maximum is 3
                ' and the bar is set to 1, 2 and 3, so it shows one third while the first file is
                ' still being created.
                Call GP_SetProgressBarValue(PRB_SYORITYU, lngProcCtr)

                ' ステータスバーに内容を出力
                STS_GUIDE.Text = typMakeExcelData.DstFilename

                ' テンプレート・アドイン作成クラスのインスタンスを生成
                objMakeTemplateAddin = New clsMakeTemplateAddin

                ' A new build object for each entry keeps one file's settings and result from
                ' carrying into the next; PRB_SYORITYU2 tracks progress within the current file
                ' while PRB_SYORITYU counts files.
                With objMakeTemplateAddin
                    ' テンプレート・アドイン作成クラス にの setプロパティメソッドを呼び出す
                    .prpOwner = Me
                    ' 進捗率を制御するプログレスバー2を指定する
                    .prpProgressBar = PRB_SYORITYU2
                    ' テンプレート・アドイン作成オートメーション設定
                    .prpMakeExcelData = typMakeExcelData
                    ' Excelテンプレート・アドインファイル作成
                    Call .CreateDstFile(objAboutExcel, objExcelInst)

                    ' 戻り値を保存
                    g_blnReturnValue = .prpReturnValue

                End With

                ' テンプレート・アドイン作成クラスを解放
                objMakeTemplateAddin = Nothing

            Next typMakeExcelData

            ' Excelインスタンスを解放する
            Call objAboutExcel.QuitExcelProc(objExcelInst)

            ' Excelインスタンス操作クラスのインスタンスを解放
        End Using

    End Sub
#Region " クラス・リソース定義 "

    '******************************************************************************
    '   システムにおけるお約束ごと
    '     [1]	プライベート定数先頭には "c_" を付ける
    '     [2]	プライベートモジュールレベル変数の先頭には "m_" を付ける
    '     [3]	プライベートな静的変数の先頭には "s_" を付ける
    '******************************************************************************

    '==============================================================================
    '   クラス内共通変数定義
    '==============================================================================
    Private g_objOwner As Object ' オーナーオブジェクト
    ''' <summary>
    ''' The dialog's own copy of the entries, one per output file; its length sets the maximum of
    ''' the overall bar.
    ''' </summary>
    Private g_tblMakeExcelData() As g_typMakeExcelData
    ''' <summary>
    ''' Overwritten on every pass, so after the loop it holds only the last entry's result; with an
    ''' empty array the loop never runs and it stays False.
    ''' </summary>
    Private g_blnReturnValue As Boolean = False  ' 戻り値

    '==============================================================================
    '   Friend プロパティ
    '==============================================================================
    Friend WriteOnly Property prpOwner() As Object
        Set(ByVal value As Object)
            g_objOwner = value
        End Set
    End Property
    Friend WriteOnly Property prpMakeExcelData() As g_typMakeExcelData()
        Set(ByVal value As g_typMakeExcelData())
            ' Clone gives the dialog its own array, so replacing slots in the caller's array after
            ' this call does not change which entries are processed.
            g_tblMakeExcelData = CType(value.Clone(), g_typMakeExcelData())
        End Set
    End Property
    Friend ReadOnly Property prpReturnValue() As Boolean
        Get
            ' Read after the dialog closes; it reflects only the final build in the sequence.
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
