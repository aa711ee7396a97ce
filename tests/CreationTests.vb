''' <summary>Making files through Excel (its stand-in here), and the rules under it.</summary>
Public Class CreationTests : Inherits ProgramTest

    ''' <summary>
    ''' Adds a script step that raises the main form's OnDragDrop with a file drop of the given
    ''' paths, which is the path a user's drag onto the form takes. A folder can be dropped
    ''' alongside files.
    ''' </summary>
    Private Shared Sub DropOnMain(ByVal objScript As UiScript, ByVal ParamArray aryPath() As String)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) Raise(objMain, "OnDragDrop", FileDrop(aryPath)))
    End Sub

    ''' <summary>The maker run as the progress dialogs run it: one Excel started for it, quit after.</summary>
    Private Shared Sub MakeWith(ByVal objMaker As clsMakeTemplateAddin)
        ' Stays Nothing until GetExcelInstance succeeds, and the assertion demands that before the
        ' maker runs. The one instance goes to CreateDstFile and is then quit, so each call starts
        ' and ends its own Excel whatever prpReturnValue the maker sets.
        Dim objExcel As Object = Nothing
        ' Using disposes the helper even when an assertion or the maker throws; in that case
        ' QuitExcelProc is skipped.
        Using objAboutExcel As New clsAboutExcel4(Nothing, False)
            Assert.True(objAboutExcel.GetExcelInstance(objExcel, True, True))
            objMaker.CreateDstFile(objAboutExcel, objExcel)
            objAboutExcel.QuitExcelProc(objExcel)
        End Using
    End Sub

    ''' <summary>
    ''' A first drop of a text file only warns. A second drop of a folder with a workbook opens the
    ''' entry dialog, registers the entry and makes the template.
    ''' </summary>
    <Fact>
    Public Sub NewWorkbookDroppedIsEnteredMadeAndStored_NonWorkbookWarned()
        Dim strText As String = NewBook(BookFolder, "Notes.txt")
        Dim strBook As String = NewBook(BookFolder, "Book.xlsx")
        Dim objScript As UiScript = MainScript()
        DropOnMain(objScript, strText)
        ' Answers the warning box for Notes.txt.
        objScript.Answer(DialogResult.OK)
        ' The folder dropped beside the book must not add an entry of its own, because the table
        ' is expected to hold a single one.
        DropOnMain(objScript, BookFolder, strBook)
        ' One step fills the dialog and a later step clicks OK; the Yes answers the message box
        ' that follows.
        objScript.When(Of dlgDataEntryForm)(Sub(objEntry)
                                                 objEntry.OPT_TEMPLATE.Checked = True
                                                 objEntry.TXT_DST_FILENAME.Text = "Book.xltx"
                                                 objEntry.TXT_PASSWORD.Text = "pw"
                                                 objEntry.CHK_READONLY.Checked = True
                                                 objEntry.OPT_REF_R1C1.Checked = True
                                             End Sub).When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.BTN_OK.PerformClick()).Answer(DialogResult.Yes)
        Dim aryExcel() As String = ExcelOutput(Sub() RunMain(objScript))

        Assert.Contains("指定されたファイルはExcelワークブックではありません。" & vbNewLine & "Notes.txt", objScript.Messages)
        Assert.True(File.Exists(Path.Combine(BookFolder, "Book.xltx")))
        ' The expected SaveAs follows the entry: format 54 for .xltx, Password=yes because pw was
        ' typed, and WriteResPassword=no with none given. ReadOnlyRecommended comes from the
        ' checkbox, and -4150 comes from the R1C1 option.
        Assert.Contains("Excel: SaveAs " & Path.Combine(BookFolder, "Book.xltx") &
                        " FileFormat=54 Password=yes WriteResPassword=no ReadOnlyRecommended=True ReferenceStyle=-4150", aryExcel)
        ' The stored entry keeps the names and the password. The template option is stored as type
        ' 0 and the R1C1 option as 2, while Excel was handed -4150 for it.
        With g_tblMakeExcelData.Single()
            Assert.Equal({"Book.xlsx", "Book.xltx", "pw"}, {.SrcFilename, .DstFilename, .DstPassword})
            Assert.Equal({0, 2}, {.DstType, .ReferenceStyle})
        End With
        ' The settings value starts with the entry's fields joined by tabs: source, type,
        ' destination, password. Later fields are not checked.
        Assert.StartsWith("Book.xlsx" & vbTab & "0" & vbTab & "Book.xltx" & vbTab & "pw" & vbTab, ProgramMy.MySettings.Default.MakeExcelData)
    End Sub

    ''' <summary>
    ''' Two of the three saved entries belong to Book.xlsx, so the selection dialog lists just those
    ''' two, and selecting all makes both.
    ''' </summary>
    <Fact>
    Public Sub RegisteredWorkbookMakesEveryCheckedEntry()
        Dim strBook As String = NewBook(BookFolder, "Book.xlsx")
        ' The third entry is a workbook with only the second password, which shows up as
        ' WriteResPassword=yes.
        SaveEntries(Entry("Book.xlsx", 0, "Book.xltx"), Entry("Other.xlsx", 0, "Other.xltx"), Entry("Book.xlsx", 2, "Book2.xlsm", strPassword2:="w"))
        Dim strTitle As String = Nothing
        Dim aryItems() As Object = Nothing
        Dim objScript As UiScript = MainScript()
        DropOnMain(objScript, strBook)
        objScript.When(Of dlgSelectParam)(Sub(objSelect)
                                               strTitle = objSelect.Text
                                               aryItems = objSelect.LST_DST_FILENAME.Items.Cast(Of Object).ToArray()
                                               ' The select-all link acts in its OnMouseUp handler,
                                               ' so that handler is raised with a left-button event
                                               ' before OK is pressed.
                                               Raise(objSelect.LNK_SEL_ALL, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                                               objSelect.BTN_OK.PerformClick()
                                           End Sub).Answer(DialogResult.Yes)
        Dim aryExcel() As String = ExcelOutput(Sub() RunMain(objScript))

        ' With more than one entry the dialog carries the choosing title;
        ' InitMacroRunsOnTheTargetBeforeTheSave sees the single-entry confirmation title instead.
        Assert.Equal("パラメータの選択", strTitle)
        Assert.Equal(New Object() {"Book.xltx", "Book2.xlsm"}, aryItems)
        ' Substring drops the 7-character "Excel: " prefix and cuts before " ReadOnly", leaving
        ' path, format and the two password flags. In this table .xltx gives 54 and .xlsm gives
        ' 52.
        Assert.Equal({"SaveAs " & Path.Combine(BookFolder, "Book.xltx") & " FileFormat=54 Password=no WriteResPassword=no",
                      "SaveAs " & Path.Combine(BookFolder, "Book2.xlsm") & " FileFormat=52 Password=no WriteResPassword=yes"},
                     aryExcel.Where(Function(strLine) strLine.Contains("SaveAs")).Select(Function(strLine) strLine.Substring(7, strLine.IndexOf(" ReadOnly") - 7)))
        Assert.True(File.Exists(Path.Combine(BookFolder, "Book2.xlsm")))
    End Sub

    ''' <summary>
    ''' The add button on the selection dialog opens a fresh entry dialog for the same book.
    ''' </summary>
    <Fact>
    Public Sub AddOnTheSelectionOpensANewEntry()
        Dim strBook As String = NewBook(BookFolder, "Book.xlsx")
        SaveEntries(Entry("Book.xlsx", 0, "Book.xltx"))
        Dim objScript As UiScript = MainScript()
        DropOnMain(objScript, strBook)
        objScript.When(Of dlgSelectParam)(Sub(objSelect) objSelect.BTN_ADD_PARAM.PerformClick())
        objScript.When(Of dlgDataEntryForm)(Sub(objEntry)
                                                 objEntry.OPT_WORKBOOK.Checked = True
                                                 objEntry.TXT_DST_FILENAME.Text = "Copy.xlsx"
                                                 objEntry.OPT_MAKE_MODE2.Checked = True
                                             End Sub).When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.BTN_OK.PerformClick()).Answer(DialogResult.Yes)
        RunMain(objScript)

        ' The new entry is appended after the existing one, yet with OPT_MAKE_MODE2 chosen no
        ' Copy.xlsx file appears.
        Assert.Equal({"Book.xltx", "Copy.xlsx"}, g_tblMakeExcelData.Select(Function(typData) typData.DstFilename))
        Assert.False(File.Exists(Path.Combine(BookFolder, "Copy.xlsx")))
    End Sub

    ''' <summary>
    ''' An entry that names an init macro book must open that book from MacroFolder read-only. It
    ''' must then run its InitSet on the target while the target is the active book, and only after
    ''' that save.
    ''' </summary>
    <Fact>
    Public Sub InitMacroRunsOnTheTargetBeforeTheSave()
        Dim strBook As String = NewBook(BookFolder, "Book.xlsx")
        NewBook(MacroFolder, "Init.xlsm")
        SaveEntries(Entry("Book.xlsx", 0, "Book.xltx", strInit:="Init.xlsm"))
        Dim strTitle As String = Nothing
        Dim objScript As UiScript = MainScript()
        DropOnMain(objScript, strBook)
        objScript.When(Of dlgSelectParam)(Sub(objSelect)
                                               strTitle = objSelect.Text
                                               objSelect.BTN_OK.PerformClick()
                                           End Sub).Answer(DialogResult.Yes)
        Dim aryExcel() As String = ExcelOutput(Sub() RunMain(objScript))

        ' A single entry gives the confirmation title instead of the selection one.
        Assert.Equal("パラメータの確認", strTitle)
        Assert.Contains("初期化マクロは「Init.xlsm」です。", objScript.Messages.Last())
        Dim intOpen As Integer = Array.IndexOf(aryExcel, "Excel: Open " & Path.Combine(MacroFolder, "Init.xlsm") & " UpdateLinks= ReadOnly=True")
        Dim intRun As Integer = Array.IndexOf(aryExcel, "Excel: Run 'Init.xlsm'!InitSet(Book.xlsx) active=Book.xlsx")
        Dim intSave As Integer = Array.FindIndex(aryExcel, Function(strLine) strLine.StartsWith("Excel: SaveAs " & Path.Combine(BookFolder, "Book.xltx")))
        ' IndexOf and FindIndex return -1 for a missing line, so requiring intOpen >= 0 and a
        ' rising order proves all three lines are present. The failure text is the whole log.
        Assert.True(intOpen >= 0 AndAlso intOpen < intRun AndAlso intRun < intSave, String.Join(vbLf, aryExcel))
    End Sub

    ''' <summary>
    ''' The maker runs on its own here. An init macro book that cannot be opened must stop it before
    ''' any SaveAs.
    ''' </summary>
    <Fact>
    Public Sub FailedInitMacroStopsTheSave()
        Dim strBook As String = NewBook(BookFolder, "Book.xlsx")
        Dim objMaker As New clsMakeTemplateAddin With {.prpProgressBar = New ProgressBar(),
                                                       .prpMakeExcelData = Entry(strBook, 0, "Book.xltx", strInit:="Missing.xlsm")}
        ' The one OK answers the error box the maker shows.
        Dim objScript As UiScript = New UiScript().Answer(DialogResult.OK)
        Dim aryExcel() As String = ExcelOutput(Sub() objScript.Run(Sub() MakeWith(objMaker)))

        Assert.False(objMaker.prpReturnValue)
        Assert.StartsWith("初期化マクロブックが開けませんでした。", objScript.Messages.Single())
        Assert.DoesNotContain(aryExcel, Function(strLine) strLine.Contains("SaveAs"))
        Assert.False(File.Exists(Path.Combine(BookFolder, "Book.xltx")))
    End Sub

    ''' <summary>
    ''' Relative names are looked up in MacroFolder, where Init.xlsm passes. A missing folder, a
    ''' missing file and a .xlsx book each fail with their own message.
    ''' </summary>
    <Fact>
    Public Sub MacroBookCheckedForFolderFileAndExtension()
        NewBook(MacroFolder, "Init.xlsm")
        NewBook(MacroFolder, "Plain.xlsx")
        Dim aryResult(3) As Boolean
        ' Three OK answers, one for each failing check's message box.
        Dim objScript As UiScript = New UiScript().Answer(DialogResult.OK).Answer(DialogResult.OK).Answer(DialogResult.OK)
        objScript.Run(Sub()
                          aryResult(0) = FP_CheckInitFilename(Nothing, Path.Combine(BookFolder, "none", "Init.xlsm"))
                          aryResult(1) = FP_CheckInitFilename(Nothing, "Missing.xlsm")
                          aryResult(2) = FP_CheckInitFilename(Nothing, "Plain.xlsx")
                          aryResult(3) = FP_CheckInitFilename(Nothing, "Init.xlsm")
                      End Sub)

        Assert.Equal({False, False, False, True}, aryResult)
        ' Only the first line of each message, up to the carriage return, is compared, so whatever
        ' follows it is ignored.
        Assert.Equal({"初期化マクロブック収容フォルダが存在しません。", "初期化マクロブックが存在しません。", "初期化マクロブックはマクロ有効Excelワークブック(またはアドイン)ではありません。"},
                     objScript.Messages.Select(Function(strMessage) strMessage.Split(ChrW(13))(0)))
    End Sub

    ''' <summary>
    ''' Each destination extension maps to one SaveAs format. .hox gets the same value as .xla, and
    ''' .XLAM shows the extension is matched without regard to case.
    ''' </summary>
    <Fact>
    Public Sub FileFormatFollowsTheDestinationExtension()
        Dim strBook As String = NewBook(BookFolder, "Book.xlsx")
        Dim dicFormat As New Dictionary(Of String, Integer) From {{".xlt", 17}, {".xltx", 54}, {".xltm", 53}, {".xla", 18}, {".hox", 18},
                                                                  {".XLAM", 55}, {".xls", 56}, {".xlsx", 51}, {".xlsm", 52}, {".xlsb", 50}}
        For Each objFormat As KeyValuePair(Of String, Integer) In dicFormat
            ' A fresh maker and a fresh log are made for each extension, so one run's lines cannot
            ' satisfy another run's check.
            Dim objMaker As New clsMakeTemplateAddin With {.prpProgressBar = New ProgressBar(), .prpMakeExcelData = Entry(strBook, 0, "Out" & objFormat.Key)}
            Dim aryExcel() As String = ExcelOutput(Sub() MakeWith(objMaker))
            Assert.True(objMaker.prpReturnValue)
            ' The space after the number keeps a shorter value from matching as a prefix, for
            ' example 5 against 54.
            Assert.Contains(aryExcel, Function(strLine) strLine.StartsWith("Excel: SaveAs " & Path.Combine(BookFolder, "Out" & objFormat.Key) & " FileFormat=" & objFormat.Value & " "))
        Next
    End Sub

    ''' <summary>
    ''' A missing path fails with a message and leaves objExcel as Nothing. A template opens as a
    ''' new book, and a plain book opens read-only.
    ''' </summary>
    <Fact>
    Public Sub GetWorkbookReportsAMissingFileAndOpensATemplateAsANewBook()
        Dim strTemplate As String = NewBook(BookFolder, "List.xltx")
        Dim strBook As String = NewBook(BookFolder, "Data.xlsx")
        Dim strMissing As String = Path.Combine(BookFolder, "None.xlsx")
        Dim objExcel As Object = Nothing
        Dim objWbk As Object = Nothing
        Using objAboutExcel As New clsAboutExcel4(Nothing, False)
            Dim aryExcel() As String = ExcelOutput(
                Sub()
                    Assert.False(objAboutExcel.GetWorkbook(strMissing, objExcel, objWbk, 0, True, True, False, True))
                    Assert.Equal("ファイルが存在しません。" & vbNewLine & strMissing, objAboutExcel.prpFatalErrMSG)
                    Assert.Null(objExcel)
                    Assert.True(objAboutExcel.GetWorkbook(strTemplate, objExcel, objWbk, 0, True, True, False, True))
                    ' The template is added as a new book named after the template plus 1.
                    Assert.Equal("List1", objWbk.Name)
                    objAboutExcel.QuitExcelProc(objExcel)
                    Assert.True(objAboutExcel.GetWorkbook(strBook, objExcel, objWbk, 0, True, True, False, True))
                    objAboutExcel.QuitExcelProc(objExcel)
                End Sub)
            ' The log starts with a Quit logged before the Add, so that Quit comes from the
            ' missing-file call.
            Assert.Equal("Excel: Quit", aryExcel(0))
            ' Only Add and Open lines are kept: the template goes through Add, and the book goes
            ' through Open with UpdateLinks=0 and read-only.
            Assert.Equal({"Excel: Add " & strTemplate & " as List1", "Excel: Open " & strBook & " UpdateLinks=0 ReadOnly=True"},
                         aryExcel.Where(Function(strLine) strLine.StartsWith("Excel: Add") OrElse strLine.StartsWith("Excel: Open")))
        End Using
    End Sub

End Class
