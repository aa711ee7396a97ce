' Drives Excel through late-bound COM on behalf of an owner form. GetWorkbook clears the error
' text and the output references, gets an Excel.Application from GetExcelInstance by attaching to
' a running one or starting a new one, and passes the rest to OpenWorkbook. GetWorksheet then
' picks a sheet, and ExcelStopScreenUpdate and ExcelStartScreenUpdate switch Excel's updating off
' and on. SuspendExcelProc closes the workbook and either quits Excel or leaves it visible.
' Failures are kept in the text behind prpFatalErrMSG and shown through MessageBox2 on request,
' and with key handling on, Escape on the owner form raises prpPrintCancel.
Option Explicit On

Option Strict Off

Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal

Partial Friend Class clsAboutExcel4 : Implements IDisposable

    Private Const g_cnsXlt As String = ".XLT"       'テンプレート
    Private Const g_cnsXltm As String = ".XLTM"     'テンプレート・マクロ
    Private Const g_cnsXltx As String = ".XLTX"     'テンプレート・ブック
    Private g_blnDisposed As Boolean = False

    ''' <summary>
    ''' SafeFileHandle treats a zero handle as invalid, so disposing this wrapper in Dispose(True)
    ''' closes no OS handle.
    ''' </summary>
    Private handle As SafeHandle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)

    Private g_objOwnerForm As Object = Nothing  '親フォーム

    Private g_swNewInstance As Boolean = False
    Private g_swPrintCancel As Boolean = False
    Private g_swExcelDuringProc As Boolean = False
    Private g_blnUseKeyDown As Boolean = False
    Private g_swExcelEnableEvents As Boolean = True
    Private g_strFatalErrMSG As String = ""

    ''' <summary>
    ''' When blnUseKeyDown is True, objOwner must be a Form, or the CType throws. Keys taken by a
    ''' focused child control reach the form's KeyDown only when the form's KeyPreview is on.
    ''' </summary>
    Friend Sub New(ByRef objOwner As Object,
                   Optional ByVal blnUseKeyDown As Boolean = False)
        g_objOwnerForm = objOwner
        g_blnUseKeyDown = blnUseKeyDown
        g_swNewInstance = False
        g_swExcelEnableEvents = True
        g_swPrintCancel = False
        If g_blnUseKeyDown Then
            AddHandler CType(objOwner, Windows.Forms.Form).KeyDown, AddressOf Form_KeyDown
        End If
    End Sub

#Region " Disposable Patturn "

    Friend Sub Dispose() Implements System.IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    '@必要なリソースの解放
    Protected Friend Sub Dispose(ByVal blnDisposing As Boolean)
        ' g_blnDisposed is set only on the blnDisposing path, yet the handler removal and the
        ' owner release below run on both paths. RemoveHandler has to come before the owner is set
        ' to Nothing, because it needs the form to reach its KeyDown event.
        If Not g_blnDisposed Then
            '明示的に破棄が呼ばれた場合=マネージリソース解放
            If blnDisposing Then
                '呼び出し側管理のリソース=クラス内オブジェクト開放
                Me.handle.Dispose()
                g_blnDisposed = True
            End If
            '呼び出し側管理のリソース=参照オブジェクト開放
            If g_blnUseKeyDown Then
                RemoveHandler CType(g_objOwnerForm, Windows.Forms.Form).KeyDown, AddressOf Form_KeyDown
            End If
            g_objOwnerForm = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Escape without Shift requests a stop. Nothing here clears the flag, so callers reset it
    ''' through prpPrintCancel.
    ''' </summary>
    Friend Sub Form_KeyDown(sender As Object, e As KeyEventArgs)
        '処理中断
        If e.KeyCode = Keys.Escape AndAlso e.Shift = False Then
            g_swPrintCancel = True
        End If
    End Sub

    '@機能：ワークブックのオープン/uclsExcelのインスタンスを作成
    '@返値：True=成功/False=一致なし(引数エラー)
    '
    '--2013.09.05 エラーコード:str取得をIF文からEXCEL操作前に移動
    '           'インストールチェックと:strErrMsgの初期化をGetObjectの前に移動
    Friend Function GetWorkbook(ByVal strExcelFileName As String,
                                ByRef objExcel As Object, ByRef objWbk As Object,
                                Optional ByVal intUpdateLinks As Short = 0,
                                Optional ByVal blnReadOnly As Boolean = True,
                                Optional ByVal blnNewInstance As Boolean = False,
                                Optional ByVal blnDispFatalError As Boolean = True,
                                Optional ByVal blnEnableEvents As Boolean = True) _
                                As Boolean
        Dim objWorkbooks As Object = Nothing

        ' Outputs start as False and Nothing, so a False from GetExcelInstance leaves the caller
        ' with no references. That early exit skips the release at the end, which costs nothing
        ' because objWorkbooks is still Nothing at that point.
        GetWorkbook = False
        g_strFatalErrMSG = String.Empty
        g_swNewInstance = False
        objExcel = Nothing
        objWbk = Nothing

        'インストールチェックと:g_strFatalErrMSGの初期化をGetObjectの前に移動
        If GetExcelInstance(objExcel, blnNewInstance,
                            blnDispFatalError) = False Then Exit Function

        GetWorkbook = OpenWorkbook(strExcelFileName,
                                   objExcel, objWorkbooks, objWbk,
                                   intUpdateLinks,
                                   blnReadOnly,
                                   blnNewInstance,
                                   blnDispFatalError,
                                   blnEnableEvents)

ExitProc:   'リソース解放
        ' objWorkbooks is released whatever OpenWorkbook returned, while objExcel and objWbk are
        ' not released and go back to the caller.
        GP_ReleaseComObject(objWorkbooks)

    End Function

    '@機能：①Excel.Applicationの探索と ②Excel.Applicationのインスタンス化
    'ProgID："Excel.Application"から①で取得するApplication.Application(Excel本体)
    '@返値：True=成功/不明Excelイニシャル作成失敗 その他
    Friend Function GetExcelInstance(ByRef objExcel As Object,
                                     Optional ByVal blnNewInstance As Boolean = False,
                                     Optional ByVal blnDispFatalError As Boolean = True) _
                                     As Boolean
        Dim objType As Type = Nothing
        objExcel = Nothing
        GetExcelInstance = False

        'Excel.Applicationの探索
        Try
            ' GetTypeFromProgID returns Nothing rather than throwing when the ProgID is not
            ' registered, and that is taken to mean Excel is not installed.
            objType = Type.GetTypeFromProgID("Excel.Application")
            If objType Is Nothing Then
                g_strFatalErrMSG = "Excelがインストールされていません。"
                If blnDispFatalError = True Then
                    MessageBox2.DialogShow(g_objOwnerForm,
                                            g_strFatalErrMSG,
                                            "Excelテンプレート・アドイン作成",
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Error,
                                            MessageBoxDefaultButton.Button1)
                End If
                Exit Function
            End If

        Catch ex As NotImplementedException
            ' A runtime without a COM registry cannot look the ProgID up; CreateObject below decides.
        Catch ex As Exception
            ' When blnDispFatalError is False, this branch records the message but does not
            ' return, so the code still goes on to try GetObject and CreateObject below.
            g_strFatalErrMSG = "Excel.Applicationの探索に失敗しました。" & vbNewLine & ex.Message
            If blnDispFatalError = True Then
                MessageBox2.DialogShow(g_objOwnerForm,
                                       g_strFatalErrMSG,
                                       "Excelテンプレート・アドイン作成",
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Error,
                                       MessageBoxDefaultButton.Button1)
                Exit Function
            End If
        End Try

        'Excel.Applicationのインスタンス化

        Dim blnNewOpen As Boolean = False

        ' Without blnNewInstance, the code first attaches to a running Excel through GetObject
        ' with no path. If none is running, GetObject throws and the Catch falls back to
        ' CreateObject. With blnNewInstance True, attaching is skipped and CreateObject starts a
        ' separate Excel.
        If blnNewInstance = False Then
            Try 'GetObject送出エラー(Err=440)時
                objExcel = GetObject(, "Excel.Application")
                GetExcelInstance = True
            Catch ex As Exception
                blnNewOpen = True
            End Try
        Else
            blnNewOpen = True
        End If
        If blnNewOpen Then
            Try
                objExcel = CreateObject(g_cnsExcelApplication)
                GetExcelInstance = True
            Catch ex As Exception
                ' The result was never set True on this path, so it stays False whether or not the
                ' message is shown, and objExcel stays Nothing.
                g_strFatalErrMSG = "Excel.Applicationの起動に失敗しました。" & vbNewLine & ex.Message
                If blnDispFatalError = True Then
                    ' 20170223 600以降　モードレス表示不可
                    MessageBox2.DialogShow(g_objOwnerForm,
                                           g_strFatalErrMSG,
                                           "Excelテンプレート・アドイン作成",
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Error,
                                           MessageBoxDefaultButton.Button1)
                    GetExcelInstance = False
                    Exit Function
                End If
            End Try
        End If

        objType = Nothing
    End Function

    ''' <summary>
    ''' objWorksheets is read from objWbk only when the caller passes Nothing. It is returned ByRef,
    ''' so repeated calls reuse one collection and its release falls to the caller. A non-empty
    ''' strSheetName selects a sheet by name; otherwise intNo selects by position, counting from 1
    ''' in Excel's collections, so the default picks the first sheet.
    ''' </summary>
    Friend Function GetWorksheet(ByRef objWbk As Object,
                                 ByRef objWorksheets As Object,
                                 ByRef objSh As Object,
                                 ByVal strSheetName As String,
                                 Optional ByVal intNo As Integer = 1,
                                 Optional ByVal blnDispFatalError As Boolean = True) _
                                    As Boolean
        Try
            If objWorksheets Is Nothing Then
                objWorksheets = objWbk.Worksheets
            End If
            '別シートの指定設定がある場合
            If strSheetName.Length <> 0 Then
                objSh = objWorksheets(strSheetName)
            Else
                ' The placeholder only labels the error message if the lookup by index fails.
                strSheetName = "処理対象"
                objSh = objWorksheets(intNo)
            End If
            GetWorksheet = True

        Catch ex As Exception

            g_strFatalErrMSG = strSheetName & "シートが参照できません。" &
                               vbNewLine & ex.Message
            If blnDispFatalError = True Then
                MessageBox2.DialogShow(g_objOwnerForm,
                                        g_strFatalErrMSG,
                                        "Excelテンプレート・アドイン作成",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Error,
                                        MessageBoxDefaultButton.Button1)
            End If
            GetWorksheet = False

        End Try

ExitProc:

    End Function

    '@機能：ExcelのScreenUpdating/Calculationを元に戻す
    Friend Sub SuspendExcelProc(ByRef objExcel As Object,
                                ByRef objWbk As Object,
                                Optional ByVal blnOmitQuit As Boolean = False,
                                Optional ByVal blnOmitSaved As Boolean = False)
        ' Worked paths: with a workbook and blnOmitQuit False, the workbook is closed, and if no
        ' workbooks remain, Excel is quit and released. If others are still open, blnOmitQuit is
        ' forced True, and Excel is shown, restored from minimized and has updating turned back
        ' on, with objExcel left to the caller. Passing blnOmitQuit True skips both the close and
        ' the quit.
        Dim objWorkbooks As Object = Nothing

        '一旦、goWbkを閉じる
        If objWbk IsNot Nothing AndAlso blnOmitQuit = False Then
            Try
                With objExcel
                    .Calculation = xlCalculationAutomatic
                    .ScreenUpdating = True
                End With
                ' Marking the workbook saved and closing with False discards changes without a
                ' save prompt. The Finally releases objWbk and clears the caller's variable even
                ' when Close throws, and the exception still propagates. EnableEvents is not
                ' touched on this path.
                objWbk.Saved = True
                objWbk.Close(False)
            Finally
                GP_ReleaseComObject(objWbk)
            End Try
        End If

        Application.DoEvents()

        objWorkbooks = objExcel.Workbooks
        If objWorkbooks.Count <> 0 Then
            blnOmitQuit = True
        End If
        GP_ReleaseComObject(objWorkbooks)

        Application.DoEvents()

        'uexに別インスタンスがなければExcel終了,あればExcel表示
        Try
            If blnOmitQuit = False Then
                QuitExcelProc(objExcel)
            Else    'goExcel.Visible=Falseのままだと閉じたはずのgoWbkが残る
                objExcel.Visible = True
                '最小化の場合
                If objExcel.WindowState = xlMinimized Then
                    objExcel.WindowState = xlNormal
                End If
                Call ExcelStartScreenUpdate(objExcel)
            End If
        Finally
            'リソース解放
            If blnOmitQuit = False Then
                ' After QuitExcelProc, objExcel is already Nothing and GP_ReleaseComObject skips
                ' Nothing. This call releases it only when QuitExcelProc stopped before its own
                ' release.
                GP_ReleaseComObject(objExcel)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Every open workbook is marked saved and closed without saving, then Excel is quit and its
    ''' reference is released and set to Nothing through ByRef. Any exception ends the sequence
    ''' silently, and the steps after the failing one, the release included, are skipped.
    ''' </summary>
    Friend Sub QuitExcelProc(ByRef objExcel As Object)
        Dim objWorkbooks As Object = Nothing
        Dim objWbk As Object = Nothing

        Application.DoEvents()

        Try
            objWorkbooks = objExcel.Workbooks
            objWbk = Nothing
            For Each objWbk In objWorkbooks
                objWbk.Saved = True
                objWbk.Close(False)
            Next
            GP_ReleaseComObject(objWbk)
            objExcel.Quit()
            Application.DoEvents()
            GP_ReleaseComObject(objExcel)
        Catch ex As Exception
        End Try

ExitProc:  'リソース開放
    End Sub

    '@機能:ExcelのEnableEventsをFALSEに変更
    Friend Sub ExcelStopScreenUpdate(ByRef objExcel As Object)
        ' Nothing here saves the previous settings. ExcelStartScreenUpdate sets them back to fixed
        ' values: calculation automatic, with events and screen updating on.
        With objExcel
            ' With screen updating and automatic calculation off, bulk cell writes run faster, and
            ' EnableEvents False keeps workbook event macros from firing on those writes.
            .ScreenUpdating = False
            .Calculation = xlCalculationManual
            .EnableEvents = False
        End With
    End Sub

    '@機能:ExcelのEnableEventsをTRUEに戻す
    Friend Sub ExcelStartScreenUpdate(ByRef objExcel As Object)
        With objExcel
            .Calculation = xlCalculationAutomatic
            .EnableEvents = True
            .ScreenUpdating = True
        End With
    End Sub

    ''' <summary>
    ''' Gives outside code GP_ReleaseComObject, and the ByRef argument is set to Nothing in the
    ''' caller too.
    ''' </summary>
    Friend Sub ReleaseComObject(ByRef objCOM As Object)
        GP_ReleaseComObject(objCOM)
    End Sub

    Friend Sub ShowFatalMessage(ByVal strTitle As String,
                                ByVal strMSGHeader As String,
                                ByVal strExMessage As String)

        ' An empty header shows only the exception text. Otherwise, for example header 印刷 and
        ' message X, the text reads 印刷でエラーが発生しました。, then X, a blank line and the advice about
        ' leftover Excel processes and restarting Windows.
        Dim strMsgEx As String = strMSGHeader
        If strMSGHeader.Length = 0 Then
            strMsgEx = strExMessage
        Else
            strMsgEx = strMsgEx & "でエラーが発生しました。" & vbNewLine &
                                  strExMessage
            strMsgEx = strMsgEx & vbNewLine & vbNewLine
            strMsgEx = strMsgEx & "Excelプロセスが残存する場合があります。" & vbNewLine
            strMsgEx = strMsgEx & "不具合が解消しない場合はWindowsを再起動して下さい。"
        End If

        MessageBox2.DialogShow(g_objOwnerForm,
                               strMsgEx,
                               strTitle,
                               MessageBoxButtons.OK,
                               MessageBoxIcon.Error,
                               MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' FinalReleaseComObject drops the runtime wrapper's count to zero at once, so any other .NET
    ''' variable holding the same wrapper becomes unusable. Non-COM objects are only cleared, and
    ''' the Finally clears the variable even when the release throws.
    ''' </summary>
    Private Sub GP_ReleaseComObject(ByRef objCOM As Object)
        Try
            If objCOM IsNot Nothing Then
                If IsComObject(objCOM) = True Then
                    FinalReleaseComObject(objCOM)
                End If
            End If
        Finally
            objCOM = Nothing
        End Try
    End Sub

#Region " Property "

    Friend Property prpPrintCancel As Boolean
        Get
            Return g_swPrintCancel
        End Get
        Set(value As Boolean)
            g_swPrintCancel = value
        End Set
    End Property

    Friend Property prpExcelDuringProc As Boolean
        Get
            Return g_swExcelDuringProc
        End Get
        Set(value As Boolean)
            g_swExcelDuringProc = value
        End Set
    End Property

    Friend Property prpExcelEnableEvents As Boolean
        Get
            Return g_swExcelEnableEvents
        End Get
        Set(value As Boolean)
            g_swExcelEnableEvents = value
        End Set
    End Property


    ''' <summary>
    ''' Holds the last failure text: GetWorkbook clears it, and GetExcelInstance and GetWorksheet
    ''' overwrite it, so read it right after a False result.
    ''' </summary>
    Friend ReadOnly Property prpFatalErrMSG As String
        Get
            Return g_strFatalErrMSG
        End Get
    End Property

#End Region

End Class
