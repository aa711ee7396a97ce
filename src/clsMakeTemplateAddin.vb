''' <summary>
''' Builds a destination workbook, such as a template or add-in, from a source workbook by driving
''' Excel through late-bound COM calls. A caller assigns the owner, progress bar and data record
''' through the write-only properties, then calls CreateDstFile with an Excel helper and an
''' application object, and afterwards reads prpReturnValue. CreateDstFile relies on
''' FP_GetFileFormat to pick the SaveAs format from the destination file's extension.
''' </summary>
Friend Class clsMakeTemplateAddin
    Private g_objOwner As Object
    Private g_objProgressBar As System.Windows.Forms.ProgressBar
    Private g_objMakeExcelData As g_typMakeExcelData
    ''' <summary>
    ''' Reset to False at the start of each CreateDstFile call, so it only reports the outcome of
    ''' the latest call.
    ''' </summary>
    Private g_blnReturnValue As Boolean = False

    Friend WriteOnly Property prpOwner() As Object
        Set(ByVal Value As Object)
            g_objOwner = Value
        End Set
    End Property

    Friend WriteOnly Property prpProgressBar() As System.Windows.Forms.ProgressBar
        Set(ByVal Value As System.Windows.Forms.ProgressBar)
            g_objProgressBar = Value
        End Set
    End Property

    Friend WriteOnly Property prpMakeExcelData() As g_typMakeExcelData
        Set(ByVal Value As g_typMakeExcelData)
            g_objMakeExcelData = Value
        End Set
    End Property

    Friend ReadOnly Property prpReturnValue() As Boolean
        Get
            Return g_blnReturnValue
        End Get
    End Property

    '■作成先ファイル作成
    ''' <summary>
    ''' Makes DstFilename in the source book's folder, overwriting it: opens the source read-only,
    ''' runs the initialisation macro when InitFilename is set (a failure stops before the save), sets
    ''' Excel's reference style for ReferenceStyle 1 or 2, saves with the destination's file format,
    ''' passwords and read-only recommendation, then closes the book unsaved. Each step advances the
    ''' progress bar. prpReturnValue is True only when the file was written.
    ''' </summary>
    Friend Sub CreateDstFile(ByVal clsExcel As clsAboutExcel4, ByVal objExcel As Object)
        ' There is one step each for opening, the initialisation macro, the reference style and
        ' the save, so the bar reaches Maximum only after a successful save.
        Const cnsSteps As Integer = 4
        Dim objWorkbooks As Object = Nothing
        Dim objWbk As Object = Nothing

        g_blnReturnValue = False
        ' Set before any step so the values 1 to 4 passed below stay within the bar's range.
        g_objProgressBar.Maximum = cnsSteps
        With g_objMakeExcelData
            Try
                '作成元ブックを読み取り専用で開く
                If Not clsExcel.OpenWorkbook(.SrcFilename, objExcel, objWorkbooks, objWbk, 0, True, False, True, True) Then Exit Try
                GP_SetProgressBarValue(g_objProgressBar, 1)

                '初期化マクロ(失敗なら保存しない)
                If .InitFilename.Length <> 0 AndAlso
                   Not FP_RunInitMacro(g_objOwner, clsExcel, objExcel, objWbk, .InitFilename) Then Exit Try
                GP_SetProgressBarValue(g_objProgressBar, 2)

                '参照形式
                Select Case .ReferenceStyle
                    ' Applied to the Excel application object rather than to the workbook; any
                    ' other value, such as RefN, leaves Excel's current setting in place.
                    Case Ekind_ReferenceStyle.RefA1
                        objExcel.ReferenceStyle = xlA1
                    Case Ekind_ReferenceStyle.RefR1C1
                        objExcel.ReferenceStyle = xlR1C1
                End Select
                GP_SetProgressBarValue(g_objProgressBar, 3)

                '作成元と同じフォルダに保存(上書き)
                objWbk.SaveAs(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(.SrcFilename), .DstFilename),
                              FP_GetFileFormat(.DstFilename), .DstPassword, .DstPassword2, .DstReadOnly)
                ' Only reached when SaveAs returns without throwing; any exception above leaves
                ' the result False and the bar short of its maximum.
                g_blnReturnValue = True
                GP_SetProgressBarValue(g_objProgressBar, cnsSteps)
            Catch ex As Exception
                ' Covers failures from opening, the macro call, the style change and SaveAs alike,
                ' and names the destination file in the message.
                clsExcel.ShowFatalMessage(g_cnsProgTitle, "「" & .DstFilename & "」の作成", ex.Message)
            Finally
                '作成元ブックは保存せずに閉じる
                Try
                    ' objWbk is still Nothing when the open failed; a Close error is swallowed so
                    ' that the COM references below are still released.
                    If objWbk IsNot Nothing Then objWbk.Close(False)
                Catch ex As Exception
                End Try
                clsExcel.ReleaseComObject(objWbk)
                clsExcel.ReleaseComObject(objWorkbooks)
            End Try
        End With
    End Sub

    '■拡張子に対応するファイル形式
    Private Shared Function FP_GetFileFormat(ByVal strFilename As String) As Short
        ' The extension is lowercased before matching, so "Book.XLTM" and "book.xltm" choose the
        ' same format.
        Select Case System.IO.Path.GetExtension(strFilename).ToLower()
            Case g_cnsXLT
                Return xlTemplate8
            Case g_cnsXLTX
                Return xlOpenXMLTemplate
            Case g_cnsXLTM
                Return xlOpenXMLTemplateMacroEnabled
            Case g_cnsXLA, g_cnsHOX
                Return xlAddIn8
            Case g_cnsXLAM
                Return xlOpenXMLAddIn
            Case g_cnsXLS
                Return xlExcel8
            Case g_cnsXLSM
                Return xlOpenXMLWorkbookMacroEnabled
            Case g_cnsXLSB
                Return xlExcel12
            ' Extensions not listed, or a name without one, fall back to the default workbook
            ' format.
            Case Else
                Return xlOpenXMLWorkbook
        End Select
    End Function

End Class
