Option Explicit On

Option Strict Off

Partial Friend Class clsAboutExcel4

    '@機能：ワークブックを開く(テンプレートは新規ブックとして開く)
    '@返値：True=成功/False=失敗(prpFatalErrMSGに内容)
    ''' <summary>
    ''' Opens strExcelFileName in objExcel: a template (.xlt, .xltm, .xltx) as a new book through
    ''' Workbooks.Add, any other file through Workbooks.Open. On failure the text is left in
    ''' prpFatalErrMSG, shown when blnDispFatalError is True, and an Excel started for this call
    ''' (blnNewInstance) is quit.
    ''' </summary>
    Friend Function OpenWorkbook(ByVal strExcelFileName As String,
                                 ByRef objExcel As Object, ByRef objWorkbooks As Object, ByRef objWbk As Object,
                                 ByVal intUpdateLinks As Short,
                                 ByVal blnReadOnly As Boolean,
                                 ByVal blnNewInstance As Boolean,
                                 ByVal blnDispFatalError As Boolean,
                                 ByVal blnEnableEvents As Boolean) As Boolean
        OpenWorkbook = False
        Try
            If Not IO.File.Exists(strExcelFileName) Then
                g_strFatalErrMSG = "ファイルが存在しません。" & vbNewLine & strExcelFileName
            Else
                objExcel.EnableEvents = blnEnableEvents
                objWorkbooks = objExcel.Workbooks
                Select Case IO.Path.GetExtension(strExcelFileName).ToUpper()
                    Case g_cnsXlt, g_cnsXltm, g_cnsXltx
                        objWbk = objWorkbooks.Add(strExcelFileName)
                    Case Else
                        objWbk = objWorkbooks.Open(strExcelFileName, intUpdateLinks, blnReadOnly)
                End Select
                Return True
            End If
        Catch ex As Exception
            g_strFatalErrMSG = "ワークブックが開けませんでした。" & vbNewLine & strExcelFileName & vbNewLine & ex.Message
        End Try

        If blnDispFatalError = True Then
            ShowFatalMessage(g_cnsProgTitle, String.Empty, g_strFatalErrMSG)
        End If
        If blnNewInstance Then
            QuitExcelProc(objExcel)
        End If
    End Function

End Class
