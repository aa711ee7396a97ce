''' <summary>The macro folder dialog, the message boxes, and the checks and default names of the entry dialog.</summary>
Public Class DialogTests : Inherits ProgramTest

    ''' <summary>
    ''' Clears all three type options first so that only the named one ends up checked; an empty
    ''' name leaves none checked, as the missing-type case needs. Find searches nested controls, and
    ''' Single demands exactly one match.
    ''' </summary>
    Private Shared Sub SetType(ByVal objEntry As dlgDataEntryForm, ByVal strOption As String)
        For Each objOption As RadioButton In {objEntry.OPT_TEMPLATE, objEntry.OPT_ADDIN, objEntry.OPT_WORKBOOK}
            objOption.Checked = False
        Next
        If strOption.Length <> 0 Then CType(objEntry.Controls.Find(strOption, True).Single(), RadioButton).Checked = True
    End Sub

    ''' <summary>
    ''' Builds the entry form directly, with a table index of -1 and a source path in BookFolder.
    ''' The source book is not created for these tests.
    ''' </summary>
    Private Function NewEntryForm(ByVal strSource As String) As dlgDataEntryForm
        Return New dlgDataEntryForm With {.prpTblIx = -1, .prpBookFullname = Path.Combine(BookFolder, strSource)}
    End Function

    ''' <summary>
    ''' OK is pressed four times in turn: without an edit, with blanks only, with a folder that does
    ''' not exist, and after a drop. Only the last is stored.
    ''' </summary>
    <Fact>
    Public Sub MacroFolderStored_UnchangedEmptyAndMissingReported()
        Dim strFolder As String = NewFolder()
        Dim objScript As New UiScript()
        objScript.When(Of dlgChangeMacroPath)(Sub(objDialog) objDialog.BTN_OK.PerformClick()).Answer(DialogResult.OK)
        objScript.When(Of dlgChangeMacroPath)(Sub(objDialog)
                                                   ' Two spaces count as nothing entered and give the
                                                   ' not-specified message.
                                                   objDialog.TXT_PATHNAME.Text = "  "
                                                   objDialog.BTN_OK.PerformClick()
                                               End Sub).Answer(DialogResult.OK)
        objScript.When(Of dlgChangeMacroPath)(Sub(objDialog)
                                                   objDialog.TXT_PATHNAME.Text = Path.Combine(strFolder, "none")
                                                   objDialog.BTN_OK.PerformClick()
                                               End Sub).Answer(DialogResult.OK)
        objScript.When(Of dlgChangeMacroPath)(Sub(objDialog)
                                                   ' The drop holds a workbook and a folder. The folder
                                                   ' is what ends up stored, so the file is passed
                                                   ' over.
                                                   Raise(objDialog, "OnDragDrop", FileDrop(NewBook(BookFolder, "Book.xlsx"), strFolder))
                                                   objDialog.BTN_OK.PerformClick()
                                               End Sub)
        ShowDialog(objScript, New dlgChangeMacroPath())

        Assert.Equal({"フォルダ名の変更が行なわれていません。", "「フォルダ名」が指定されていません。", "「フォルダ名」が実在しません。"}, objScript.Messages)
        ' Both the saved setting and the global copy take the new folder.
        Assert.Equal({strFolder, strFolder}, {ProgramMy.MySettings.Default.InitMacroPathname, g_strInitMacroPathname})
    End Sub

    ''' <summary>
    ''' Four results come in order. They are a pressed Yes, a scripted No answer, and a click on the
    ''' form's CancelButton that gives Cancel. The last is closing the single-button box, which
    ''' gives OK, its cancel button's result.
    ''' </summary>
    <Fact>
    Public Sub MessageBoxAnswersThePressedButton_CloseBoxGivesTheCancelButtonsResult()
        Dim aryResult(3) As DialogResult
        Dim strShown As String = Nothing
        Dim objScript As New UiScript()
        objScript.When(Of dlgMessageBox2R)(Sub(objDialog)
                                                ' Caption and button texts are joined with bars so
                                                ' one assertion checks them all.
                                                strShown = objDialog.Text & "|" & objDialog.BTN_1.Text & "|" & objDialog.BTN_2.Text & "|" & objDialog.BTN_3.Text
                                                UiScript.Press(objDialog, DialogResult.Yes)
                                            End Sub)
        objScript.Answer(DialogResult.No).When(Of dlgMessageBox2R)(Sub(objDialog) CType(objDialog.CancelButton, Button).PerformClick())
        objScript.When(Of dlgMessageBox2R)(Sub(objDialog) objDialog.Close())
        ' The owner form is shown inside the run so each box has a visible owner, and it is
        ' disposed afterwards.
        Using objOwner As New Form()
            objScript.Run(Sub()
                              objOwner.Show()
                              For intIx As Integer = 0 To 2
                                  aryResult(intIx) = MessageBox2.DialogShow(objOwner, "よろしいですね。", "確認", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                              Next
                              aryResult(3) = New clsMessageBox2REx(objOwner).DialogShow("終了しました。")
                          End Sub)
        End Using

        Assert.Equal("確認|はい(&Y)|いいえ(&N)|キャンセル", strShown)
        Assert.Equal({DialogResult.Yes, DialogResult.No, DialogResult.Cancel, DialogResult.OK}, aryResult)
    End Sub

    ''' <summary>
    ''' The caller's three captions replace the standard ones, and the third argument goes to the
    ''' guide label. The second call is answered by the script rather than by a button.
    ''' </summary>
    <Fact>
    Public Sub CaptionedBoxShowsTheCallersCaptionsAndGuide()
        Dim aryResult(1) As DialogResult
        Dim aryCaptions() As String = Nothing
        Dim strGuide As String = Nothing
        Dim objScript As New UiScript()
        objScript.When(Of dlgMessageBox2REx)(Sub(objDialog)
                                                  aryCaptions = {objDialog.BTN_1.Text, objDialog.BTN_2.Text, objDialog.BTN_3.Text}
                                                  strGuide = objDialog.LBL_ADD_MESSAGE.Text
                                                  UiScript.Press(objDialog, DialogResult.No)
                                              End Sub).Answer(DialogResult.Cancel)
        objScript.Run(Sub()
                          For intIx As Integer = 0 To 1
                              aryResult(intIx) = MessageBox2.DialogShowEx(Nothing, "出力します。", "案内", {"一", "二", "三"}, "題", MessageBoxButtons.YesNoCancel)
                          Next
                      End Sub)

        Assert.Equal({"一", "二", "三"}, aryCaptions)
        Assert.Equal("案内", strGuide)
        Assert.Equal({DialogResult.No, DialogResult.Cancel}, aryResult)
    End Sub

    ''' <summary>
    ''' No step presses anything, so the box must close itself after 300 ms with its second default
    ''' button, which is No for YesNo. The lower bound shows it waited about the timeout, and the
    ''' upper one leaves room for a slow machine.
    ''' </summary>
    <Fact>
    Public Sub TimedBoxClosesItselfWithTheDefaultButton()
        Dim intResult As DialogResult
        Dim objWatch As Stopwatch = Stopwatch.StartNew()
        Call New UiScript().Run(Sub() intResult = MessageBox2.DialogShowTm(Nothing, "処理しました。", 300, "題", MessageBoxButtons.YesNo,
                                                                             MessageBoxIcon.Information, MessageBoxDefaultButton.Button2))

        Assert.Equal(DialogResult.No, intResult)
        Assert.InRange(objWatch.ElapsedMilliseconds, 250, 20000)
    End Sub

    ''' <summary>
    ''' One saved entry, Book.xlsx to Dup.xltx, feeds the duplicate check. Each case fills the form,
    ''' presses OK and answers the error. Because the source is Book.xlsx, book.XLSX is caught as
    ''' the same name regardless of case, and an addin cannot take .xltx.
    ''' </summary>
    <Fact>
    Public Sub EntryCheck_TypeNameCharactersExtensionSourceNameAndDuplicate()
        g_tblMakeExcelData = {Entry("Book.xlsx", 0, "Dup.xltx")}
        Dim objScript As New UiScript()
        For Each aryCase() As String In {({"", ""}), ({"OPT_TEMPLATE", "a/b.xltx"}), ({"OPT_WORKBOOK", "book.XLSX"}),
                                         ({"OPT_ADDIN", "x.xltx"}), ({"OPT_TEMPLATE", "Dup.xltx"})}
            objScript.When(Of dlgDataEntryForm)(Sub(objEntry)
                                                     SetType(objEntry, aryCase(0))
                                                     objEntry.TXT_DST_FILENAME.Text = aryCase(1)
                                                 End Sub).When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.BTN_OK.PerformClick()).Answer(DialogResult.OK)
        Next
        ' Cancel closes the form once the Yes confirms it. The five error messages come before
        ' that box, hence Take(5).
        objScript.When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.BTN_CANCEL.PerformClick()).Answer(DialogResult.Yes)
        ShowDialog(objScript, NewEntryForm("Book.xlsx"))

        Assert.Equal({"「処理タイプ」が選択されていません。" & vbNewLine & "「作成先ファイル名」が指定されていません。",
                      "「作成先ファイル名」に不正な文字が含まれています。",
                      "「作成元ファイル名」と「作成先ファイル名」が同じです。",
                      "「処理タイプ」と「作成先ファイル名」が矛盾しています。",
                      "この「作成元ファイル名」「作成先ファイル名」の組み合わせは既に登録されています。"}, objScript.Messages.Take(5))
        ' No case got through, so the table still holds its one entry.
        Assert.Single(g_tblMakeExcelData)
    End Sub

    ''' <summary>
    ''' Default names drop any parenthesized part of the source: Sales(v2).xlsm gives Sales.
    ''' Templates and workbooks follow the source's kind (.xlsm gives .xltm and .xlsm, .xls gives
    ''' .xlt and .xls, .xlsx gives .xltx and .xlsx). An addin is .xlam only for a macro source and
    ''' .xla otherwise.
    ''' </summary>
    <Fact>
    Public Sub DefaultDestinationNamePerTypeAndSourceExtension()
        Dim dicNames As New Dictionary(Of String, String())
        For Each strSource As String In {"Sales(v2).xlsm", "Plain.xls", "Data.xlsx"}
            Dim lstNames As New List(Of String)
            Dim objScript As New UiScript()
            For Each strOption As String In {"OPT_TEMPLATE", "OPT_ADDIN", "OPT_WORKBOOK"}
                ' The name is read right after the type option changes, each time on the same
                ' form.
                objScript.When(Of dlgDataEntryForm)(Sub(objEntry)
                                                         SetType(objEntry, strOption)
                                                         lstNames.Add(objEntry.TXT_DST_FILENAME.Text)
                                                     End Sub)
            Next
            objScript.When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.BTN_CANCEL.PerformClick()).Answer(DialogResult.Yes)
            ShowDialog(objScript, NewEntryForm(strSource))
            dicNames(strSource) = lstNames.ToArray()
        Next

        Assert.Equal({"Sales.xltm", "Sales.xlam", "Sales.xlsm"}, dicNames("Sales(v2).xlsm"))
        Assert.Equal({"Plain.xlt", "Plain.xla", "Plain.xls"}, dicNames("Plain.xls"))
        Assert.Equal({"Data.xltx", "Data.xla", "Data.xlsx"}, dicNames("Data.xlsx"))
    End Sub

End Class
