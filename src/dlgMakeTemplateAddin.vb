' Runs one Excel template or add-in build as soon as the dialog appears, then closes itself. The
' Shown handler first yields once so the form can paint. It then calls the main procedure, which
' shows the progress panel and gives a clsMakeTemplateAddin instance this form, its progress bar
' and the single stored build setting. That instance creates the output file through an Excel
' instance obtained from clsAboutExcel4. The caller sets prpMakeExcelData before showing the
' dialog and reads prpReturnValue after it closes.
Option Explicit On

Friend Class dlgMakeTemplateAddin

    '--------------------------------------------------------------------------------
    '   コンストラクタ
    '--------------------------------------------------------------------------------
    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Not Me.DesignMode Then
            ' Skipped inside the designer, so the DPI size adjustment runs only when the form is
            ' created at run time.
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

        ' Receives the Excel instance from GetExcelInstance, and the same object is then passed to
        ' CreateDstFile and QuitExcelProc.
        Dim objExcelInst As Object = Nothing
        Dim objMakeTemplateAddin As clsMakeTemplateAddin

        ' 進捗バーを表示する
        PNL_SYORITYU.Visible = True

        ' テンプレート・アドイン作成クラスのインスタンスを生成
        objMakeTemplateAddin = New clsMakeTemplateAddin

        ' The build object is fully configured before an Excel instance is requested, so its
        ' settings are in place when CreateDstFile runs.
        With objMakeTemplateAddin
            ' テンプレート・アドイン作成クラス にの setプロパティメソッドを呼び出す
            .prpOwner = Me
            ' 進捗率を制御するプログレスバーを指定する
            .prpProgressBar = PRB_SYORITYU
            ' テンプレート・アドイン作成オートメーション設定
            .prpMakeExcelData = g_objMakeExcelData

            ' Excelインスタンス操作クラスのインスタンス生成
            Using objAboutExcel As New clsAboutExcel4(Me, False)

                ' Excelインスタンスを１つ参照する
                If (objAboutExcel.GetExcelInstance(objExcelInst, True, True) = False) Then
                    ' Leaving here still disposes objAboutExcel because of the Using block, but it
                    ' skips copying prpReturnValue, so the dialog keeps reporting False.
                    Exit Sub
                End If

                ' Excelテンプレート・アドインファイル作成
                Call .CreateDstFile(objAboutExcel, objExcelInst)

                ' Excelインスタンスを解放する
                Call objAboutExcel.QuitExcelProc(objExcelInst)

                ' Excelインスタンス操作クラスのインスタンスを解放
            End Using

            ' 戻り値を保存
            g_blnReturnValue = .prpReturnValue

        End With

        ' テンプレート・アドイン作成クラスを解放
        objMakeTemplateAddin = Nothing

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
    ''' The single build setting, copied in through prpMakeExcelData; it has to be set before the
    ''' form is shown, because Form_Shown uses it straight away.
    ''' </summary>
    Private g_objMakeExcelData As g_typMakeExcelData
    ''' <summary>
    ''' Copied from the build object after CreateDstFile; remains False when no Excel instance could
    ''' be obtained.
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
    Friend WriteOnly Property prpMakeExcelData() As g_typMakeExcelData
        Set(ByVal value As g_typMakeExcelData)
            g_objMakeExcelData = value
        End Set
    End Property
    Friend ReadOnly Property prpReturnValue() As Boolean
        Get
            ' Read by the caller once the dialog has closed, to learn the outcome of the single
            ' build.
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
