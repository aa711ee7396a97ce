' Holds the shared state and helpers for describing how source workbooks become an Excel template,
' add-in or workbook: file-type constants, the entry table g_tblMakeExcelData, and launchers for
' the entry and confirmation dialogs. FP_EditCommitMSG builds the confirmation text for one or
' more entries through FP_EditMessageSUB and FP_GetDispPathName, which measures width with
' FP_GetByteLength. FP_CheckInitFilename checks an initialisation macro book's folder, existence
' and extension. FP_RunInitMacro opens that book read-only, runs its InitSet macro against a
' target workbook and closes the book again. FP_GetItemNoList filters the entry table into a list
' of matching indexes.
Option Explicit On

Imports System.IO

Module modMakeExcelTool1
    Friend Const g_cnsProgID As String = "MakeExcelTool1"
    Friend Const g_cnsProgTitle As String = "Excelテンプレート・アドイン作成"

    Friend Const g_cnsXLS As String = ".xls"
    Friend Const g_cnsXLSX As String = ".xlsx"
    Friend Const g_cnsXLSM As String = ".xlsm"
    Friend Const g_cnsXLSB As String = ".xlsb"
    Friend Const g_cnsXLT As String = ".xlt"
    Friend Const g_cnsXLTX As String = ".xltx"
    Friend Const g_cnsXLTM As String = ".xltm"
    Friend Const g_cnsXLA As String = ".xla"
    Friend Const g_cnsXLAM As String = ".xlam"
    Friend Const g_cnsHOX As String = ".hox"
    Friend Const g_cnsExtLnk As String = ".lnk"

    Friend Const g_cnsInitMacroPathname As String = "MakeExcelTool1MacroBook"
    ''' <summary>
    ''' At call time this is prefixed with "'" and the init book name, giving a reference of the
    ''' form 'book'!InitSet that tells Excel.Run which open book holds the macro.
    ''' </summary>
    Private Const g_cnsInitSetMacro As String = "'!InitSet"

    ''' <summary>
    ''' Folder used for init macro books whose name holds no directory separator; both
    ''' FP_CheckInitFilename and FP_RunInitMacro combine a bare name with it.
    ''' </summary>
    Friend g_strInitMacroPathname As String
    Friend g_strExportPathname As String

    Friend Const g_cnsExportExt As String = ".param"
    Friend Const g_cnsExportFilter As String = "パラメータファイル (*.param)|*.param"

    ''' <summary>
    ''' Parallel to g_tblDstTypeJ; both are indexed by g_typMakeExcelData.DstType, so DstType must
    ''' stay within 0 to 2.
    ''' </summary>
    Friend ReadOnly g_tblDstType() As String = {"Template", "Addin", "Workbook"}
    Friend ReadOnly g_tblDstTypeJ() As String = {"テンプレート", "アドイン", "ワークブック"}

    ''' <summary>
    ''' Directory separator as a one-character string; a name containing it is treated as a full
    ''' path instead of a name inside g_strInitMacroPathname, and FP_GetDispPathName splits paths on
    ''' it.
    ''' </summary>
    Friend ReadOnly g_cnsYen As String = Path.DirectorySeparatorChar
    Friend Const g_cnsFormatTime As String = "yyyy/MM/dd HH:mm:ss"

    Friend Const g_cnsTrue As String = "TRUE"
    ''' <summary>
    ''' Single shared message box helper through which every error and warning in this module is
    ''' shown.
    ''' </summary>
    Friend MessageBox2 As New clsMessageBox2REx
    Friend g_swNeedUpdate As Boolean = False

    '■データエントリー画面
    Friend Function FP_ShowEntryForm(ByVal objOwner As Object,
                                     ByVal strBookFullname As String) As Integer

        ' The form is disposed by Using once ShowDialog returns; the caller receives the form's
        ' update mode, whose named values are listed in eUPDATE_MODE.
        Using clsDlg As New dlgDataEntryForm
            With clsDlg
                .prpTblIx = -1
                .prpBookFullname = strBookFullname
                .ShowDialog(CType(objOwner, IWin32Window))
                Return .prpUpdateMode
            End With
        End Using
    End Function

    '■テンプレート又はアドイン作成確認画面
    Friend Function FP_MakeTemplateAddinS(ByVal objOwner As Object,
                                          ByVal objMakeExcelData As g_typMakeExcelData) As Boolean

        ' Same pattern as FP_ShowEntryForm: the owner and the entry are handed to the dialog, and
        ' its Boolean result is read after it closes and before it is disposed.
        Using clsDlg As New dlgMakeTemplateAddin
            With clsDlg
                .prpOwner = objOwner
                .prpMakeExcelData = objMakeExcelData
                .ShowDialog(CType(objOwner, IWin32Window))
                Return .prpReturnValue
            End With
        End Using
    End Function

    '■コミットMSG編集(単一、複数両用)
    Friend Function FP_EditCommitMSG(ByVal tblMakeExcelData() As g_typMakeExcelData) As String
        ' Requires at least one entry; index 0 supplies both the source name in the heading and
        ' the folder reported as the save location, even when several entries are listed.
        Dim strCommitMSG As String = String.Empty
        Dim strSrcPathname As String = tblMakeExcelData(0).SrcFilename '代表の元ファイル
        Dim strSrcDirname As String = Path.GetDirectoryName(strSrcPathname)
        Dim strSrcFilename As String = Path.GetFileName(strSrcPathname)

        strCommitMSG = "ワークブック「" + strSrcFilename + "」から" + vbCrLf
        ' An upper bound of 0 means exactly one entry, which is written without a number marker or
        ' dashed rules.
        If tblMakeExcelData.GetUpperBound(0) = 0 Then
            '単一の場合
            strCommitMSG += FP_EditMessageSUB(tblMakeExcelData(0))
        Else
            '複数の場合
            Dim strCircleNo As String = "①②③④⑤⑥⑦⑧⑨⑩⑪⑫⑬⑭⑮⑯⑰⑱⑲⑳"
            ' Each entry is preceded by a dashed rule and a marker taken by index from the
            ' circled-digit string, so entry 0 shows ① and entry 2 shows ③; one closing rule
            ' follows the last entry.
            For intIx As Integer = 0 To tblMakeExcelData.GetUpperBound(0)
                strCommitMSG += "-----------------------------------------------------" + vbCrLf
                ' Past the twentieth circled digit the number is shown in parentheses, as "(21)".
                strCommitMSG += If(intIx < strCircleNo.Length, strCircleNo(intIx), "(" & (intIx + 1) & ")") + Space(1)
                strCommitMSG += FP_EditMessageSUB(tblMakeExcelData(intIx))
            Next
            strCommitMSG += "-----------------------------------------------------"
        End If

        strCommitMSG += vbCrLf
        strCommitMSG += "保存先は" + vbCrLf
        ' The folder is shortened to 100 width units by FP_GetDispPathName, where characters
        ' outside the single-byte range count double.
        strCommitMSG += FP_GetDispPathName(strSrcDirname,
                                           100) + vbCrLf
        strCommitMSG += "です。" + vbCrLf
        strCommitMSG += "同じ名前のファイルが既に存在している場合は上書きされます。" + vbCrLf + vbCrLf
        strCommitMSG += "よろしいですね。" + vbCrLf

        Return strCommitMSG
    End Function

    '■初期化マクロブックのチェック
    Friend Function FP_CheckInitFilename(ByRef objOwner As Object,
                                         ByVal strInitFilename As String) As Boolean
        Dim strMSG As String = String.Empty
        Dim strSrcFullname, strInitMacroPathname As String
        ' A name containing the separator is taken as a full path and its own folder is checked; a
        ' bare name is looked up in g_strInitMacroPathname, the same way FP_RunInitMacro resolves
        ' it.
        If strInitFilename.Contains(g_cnsYen) Then
            strInitMacroPathname = Path.GetDirectoryName(strInitFilename)
            strSrcFullname = strInitFilename
        Else
            strInitMacroPathname = g_strInitMacroPathname
            strSrcFullname = Path.Combine(g_strInitMacroPathname, strInitFilename)
        End If

        ' The checks run in order (folder, file, extension); the first failure shows its own
        ' message and returns False, so the extension is only tested for a file that exists.
        Try
            If Not Directory.Exists(strInitMacroPathname) Then
                strMSG = "初期化マクロブック収容フォルダが存在しません。" + vbCrLf
                strMSG += strInitFilename + vbCrLf + vbCrLf
                strMSG += "初期化マクロブックはこのフォルダに配置する必要があります。" + vbCrLf
                strMSG += strInitMacroPathname + vbCrLf
                strMSG += "※フォルダの変更は初期画面のメニュー「マクロブック収容先」で行なえます。"
                MessageBox2.DialogShow(objOwner, strMSG, g_cnsProgTitle,
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return False
            End If
        Catch Ex As Exception
            strMSG = "初期化マクロブック収容フォルダが参照できません。" + vbCrLf
            strMSG += strInitMacroPathname + vbCrLf + vbCrLf
            strMSG += Ex.Message
            MessageBox2.DialogShow(objOwner, strMSG, g_cnsProgTitle,
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
        Try
            If Not File.Exists(strSrcFullname) Then
                strMSG = "初期化マクロブックが存在しません。" + vbCrLf
                strMSG += strInitFilename + vbCrLf + vbCrLf
                strMSG += "初期化マクロブックは、" + vbCrLf
                strMSG += strInitMacroPathname + vbCrLf
                strMSG += "このフォルダに配置して下さい。" + vbCrLf
                MessageBox2.DialogShow(objOwner, strMSG, g_cnsProgTitle,
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return False
            End If
        Catch Ex As Exception
            strMSG = "初期化マクロブックが参照できません。" + vbCrLf + vbCrLf
            strMSG += strSrcFullname + vbCrLf + vbCrLf
            strMSG += Ex.Message
            MessageBox2.DialogShow(objOwner, strMSG, g_cnsProgTitle,
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

        Dim strExt As String
        ' Lower-casing makes the match case-insensitive; only .xls, .xlsm, .xla, .xlam and .xlsb
        ' pass, so a .xlsx or .xltm book, for example, is rejected.
        strExt = Path.GetExtension(strSrcFullname).ToLower
        Select Case strExt
            Case g_cnsXLS, g_cnsXLSM, g_cnsXLA, g_cnsXLAM, g_cnsXLSB
            Case Else
                strMSG = "初期化マクロブックはマクロ有効Excelワークブック(またはアドイン)ではありません。"
                MessageBox2.DialogShow(objOwner, strMSG, g_cnsProgTitle,
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return False
        End Select
        Return True
    End Function

    '■初期化マクロを実行する
    Friend Function FP_RunInitMacro(ByRef objOwner As Object,
                                    ByRef clsExcel As clsAboutExcel4,
                                    ByRef objExcel As Object,
                                    ByRef objWBK As Object,
                                    ByVal strInitFilename As String) As Boolean

        Dim strMSG As String = "初期化マクロブックが開けませんでした。" + vbCrLf
        Dim objTempBook As Object = Nothing
        Dim objBooks As Object = Nothing
        Dim strSrcFullname As String
        If strInitFilename.Contains(g_cnsYen) Then
            strSrcFullname = strInitFilename
        Else
            strSrcFullname = Path.Combine(g_strInitMacroPathname, strInitFilename)
        End If

        Try
            ' The Workbooks collection is held as a separate COM reference so it can be released
            ' explicitly after Open, whether Open succeeds or fails.
            objBooks = objExcel.Workbooks
        Catch Ex As Exception
            strMSG += Ex.Message
            MessageBox2.DialogShow(objOwner, strMSG, g_cnsProgTitle,
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
        Try
            ' The third positional argument of Workbooks.Open is ReadOnly, so the init book is
            ' opened read-only.
            objTempBook = objBooks.Open(strSrcFullname, , True)
        Catch Ex As Exception
            strMSG += Ex.Message
            MessageBox2.DialogShow(objOwner, strMSG, g_cnsProgTitle,
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            clsExcel.ReleaseComObject(objBooks)
            Return False
        End Try
        clsExcel.ReleaseComObject(objBooks)

        ' The target workbook is activated before the macro runs, and its name is also passed as
        ' the macro's only argument.
        objWBK.Activate()

        strMSG = String.Empty
        Try
            '実行！(ブック指定があること要注意)
            Dim strWKString As String
            ' The macro's return value is treated as error text: an empty string means success,
            ' anything else is reported under an error heading.
            strWKString = CStr(objExcel.Run("'" + strInitFilename + g_cnsInitSetMacro,
                                            objWBK.Name))
            If strWKString.Length <> 0 Then
                strMSG = "初期化マクロでエラーが発生しました。" + vbCrLf
                strMSG += strWKString
            End If
        Catch Ex As Exception
            strMSG = "初期化マクロが実行できません。" + vbCrLf
            strMSG += Ex.Message
        End Try

        '元のI/F用マクロブックもクローズします(上書き抑止を兼ねる)
        objTempBook.Close(False)
        clsExcel.ReleaseComObject(objTempBook)

        ' The init book has already been closed without saving and released at this point, whether
        ' the macro succeeded, returned error text or threw, so the message is shown last.
        If strMSG.Length <> 0 Then
            MessageBox2.DialogShow(objOwner, strMSG, g_cnsProgTitle,
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End If

        Return True
    End Function

    '■対象項目番号を示すテーブルを作成する
    Friend Function FP_GetItemNoList(ByVal blnUseSearch As Boolean,
                                     ByVal intSearchColInfo As Integer,
                                     ByVal intSearchMode As Integer,
                                     ByVal strSearchNaiyou As String) As Integer()
        Dim intIx As Integer = 0
        Dim intToIx As Integer = -1
        Dim strBooknameEntry As String
        Dim blnIsHit As Boolean
        ' Both the search text and each entry's value are upper-cased, making all eight modes
        ' case-insensitive.
        Dim strSearchNaiyou2 As String = strSearchNaiyou.ToUpper

        Dim tblItemNo() As Integer

        If blnUseSearch Then
            '合致項目のみピックアップ
            ReDim tblItemNo(intToIx)
            For intIx = 0 To g_tblMakeExcelData.GetUpperBound(0)
                Dim objData As g_typMakeExcelData = g_tblMakeExcelData(intIx)

                strBooknameEntry = String.Empty
                ' Column 0 is the source, 1 the destination and 2 the init macro book name; any
                ' other value leaves the entry empty, so it is compared as an empty string.
                Select Case intSearchColInfo
                    Case 0
                        strBooknameEntry = objData.SrcFilename.ToUpper
                    Case 1
                        strBooknameEntry = objData.DstFilename.ToUpper
                    Case 2
                        strBooknameEntry = objData.InitFilename.ToUpper
                End Select
                blnIsHit = False
                ' With an empty search text, modes 2, 4 and 6 match every entry and modes 3, 5 and
                ' 7 match none, since StartsWith, EndsWith and Contains are true for an empty
                ' string; an unknown mode matches nothing.
                Select Case intSearchMode
                    Case 0
                        blnIsHit = strBooknameEntry = strSearchNaiyou2          '等しい
                    Case 1
                        blnIsHit = strBooknameEntry <> strSearchNaiyou2         '等しくない
                    Case 2
                        blnIsHit = strBooknameEntry.StartsWith(strSearchNaiyou2)         '...から始まる
                    Case 3
                        blnIsHit = Not strBooknameEntry.StartsWith(strSearchNaiyou2)     '...から始まらない
                    Case 4
                        blnIsHit = strBooknameEntry.EndsWith(strSearchNaiyou2)         '...で終わる
                    Case 5
                        blnIsHit = Not strBooknameEntry.EndsWith(strSearchNaiyou2)     '...で終わらない
                    Case 6
                        blnIsHit = strBooknameEntry.Contains(strSearchNaiyou2)          '...を含む
                    Case 7
                        blnIsHit = Not strBooknameEntry.Contains(strSearchNaiyou2)      '...を含まない
                End Select
                If blnIsHit Then
                    intToIx += 1
                    ' The array grows by one per hit, keeping indexes in table order; for example,
                    ' mode 2 on the source column with "abc" hits "abc.xlsx", because "ABC.XLSX"
                    ' starts with "ABC".
                    ReDim Preserve tblItemNo(intToIx)
                    tblItemNo(intToIx) = intIx
                End If
            Next
        Else
            ' Without a search every entry is listed, giving 0, 1, ..., N-1 for N entries; in both
            ' branches the table must not be Nothing.
            ReDim tblItemNo(g_tblMakeExcelData.GetUpperBound(0))
            For intIx = 0 To g_tblMakeExcelData.GetUpperBound(0)
                tblItemNo(intIx) = intIx
            Next
        End If
        Return tblItemNo

    End Function

    '■表示名修正処理
    Friend Function FP_GetDispPathName(strPathName As String, intDispPathNameSize As Integer) As String
        ' Paths within the limit are returned unchanged; the width is FP_GetByteLength's count,
        ' not the character count.
        If FP_GetByteLength(strPathName) <= intDispPathNameSize Then Return strPathName

        'テーブルへ分割
        Dim blnNetName As Boolean

        Dim tblName() As String
        ' For a UNC path the two leading separators are stripped before splitting, so the server
        ' name becomes the first element and is rebuilt with its prefix.
        If strPathName.StartsWith(g_cnsYen + g_cnsYen) Then
            blnNetName = True
            tblName = strPathName.Substring(2).Split(CChar(g_cnsYen))
        Else
            blnNetName = False
            tblName = strPathName.Split(CChar(g_cnsYen))
        End If
        '最初は固定
        Dim strFirst As String
        If blnNetName Then
            strFirst = g_cnsYen + g_cnsYen + tblName(0) + g_cnsYen
        Else
            strFirst = tblName(0) + g_cnsYen
        End If
        '2番目以降を可変
        Dim strAfter As String
        Dim intIx1, intIx2 As Integer
        Dim strFullName As String = strPathName
        ' Leading folders after the fixed first element are dropped one at a time until the result
        ' fits; with a limit of 12, "C:\a\b\c\file.xlsx" tries 22, 20, 18 and 16 units and returns
        ' "C:\...\file.xlsx". If no attempt fits, the last one, holding only the final element, is
        ' returned; a path with no separator skips the loop and comes back unchanged.
        For intIx1 = 1 To tblName.GetUpperBound(0)
            strAfter = tblName(intIx1)
            For intIx2 = intIx1 + 1 To tblName.GetUpperBound(0)
                strAfter += g_cnsYen + tblName(intIx2)
            Next
            ' The marker is written with a literal backslash rather than g_cnsYen.
            strFullName = strFirst + "...\" + strAfter
            If FP_GetByteLength(strFullName) <= intDispPathNameSize Then
                Exit For
            End If
        Next
        Return strFullName
    End Function

    ''' <summary>
    ''' Approximates display width: a character whose Asc value lies in 0 to 255 counts as 1 and any
    ''' other value counts as 2, so "ab" gives 2 and "ab" followed by one such wider character gives
    ''' 4.
    ''' </summary>
    Friend Function FP_GetByteLength(ByVal strTEXT As String) As Integer
        Dim intIx As Integer = 0
        Dim intLen As Integer = 0
        Dim intAsc As Integer
        While intIx < strTEXT.Length
            intAsc = Asc(strTEXT.Substring(intIx, 1))
            If intAsc >= 0 AndAlso intAsc <= 255 Then
                intLen += 1
            Else
                intLen += 2
            End If
            intIx += 1
        End While
        Return intLen
    End Function

    Private Function FP_EditMessageSUB(ByVal objMakeExcelData As g_typMakeExcelData) As String
        Dim strCommitMSG As String = String.Empty
        ' DstType indexes the Japanese type names, so 0 gives テンプレート, 1 アドイン and 2 ワークブック.
        Dim strDstType As String = g_tblDstTypeJ(objMakeExcelData.DstType)
        strCommitMSG += strDstType + "「" + objMakeExcelData.DstFilename + "」を作成します。" + vbCrLf
        ' The init macro line is added only when a name is set; a full path is reduced to its file
        ' name for display.
        If objMakeExcelData.InitFilename.Length <> 0 Then
            strCommitMSG += "初期化マクロは「"
            If objMakeExcelData.InitFilename.Contains(g_cnsYen) Then
                strCommitMSG += System.IO.Path.GetFileName(objMakeExcelData.InitFilename)
            Else
                strCommitMSG += objMakeExcelData.InitFilename
            End If
            strCommitMSG += "」です。" + vbCrLf
        End If

        Return strCommitMSG
    End Function

    '■作業ファイルに保存するデータのための構造体
    Friend Structure g_typMakeExcelData
        '元ブック名
        Public SrcFilename As String
        'ファイル型式
        Public DstType As Integer
        '先ブック名
        Public DstFilename As String
        Public DstPassword As String
        Public DstPassword2 As String
        Public DstReadOnly As Boolean
        '初期化マクロブック名
        Public InitFilename As String

        Public UpdateTime As DateTime

        Public ReferenceStyle As Integer
    End Structure
    ''' <summary>
    ''' Stays Nothing until filled; FP_GetItemNoList reads its upper bound and so needs it assigned
    ''' first.
    ''' </summary>
    Friend g_tblMakeExcelData() As g_typMakeExcelData = Nothing

    '■登録内容入力画面の更新モード(dlgDataEntryForm.prpUpdateMode)
    Friend Enum eUPDATE_MODE
        Henkou = 2      '登録のみ(既存修正)
        Delete = 9      '削除
    End Enum

    '■変換後参照形式(g_typMakeExcelData.ReferenceStyle)
    Friend Enum Ekind_ReferenceStyle
        RefN = 0        '変更しない
        RefA1 = 1       'A1参照形式
        RefR1C1 = 2     'R1C1参照形式
    End Enum
End Module
