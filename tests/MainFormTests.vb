Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>The main window: start, menus, later launch and the save at close.</summary>
Public Class MainFormTests : Inherits ProgramTest

    ''' <summary>
    ''' Saved records have nine tab-separated fields in the order SaveEntries writes them: source,
    ''' output type, output name, password, initialisation macro book, update time, second password,
    ''' read-only text and reference style. Record also ends each record with a tab. This one is a
    ''' type 0 record with every optional field blank.
    ''' </summary>
    Private Shared ReadOnly RecordA As String = Record("Book1.xlsx", "0", "Book1.xltx", "", "", SavedTime.ToString(), "", "", "0")
    ''' <summary>
    ''' A type 1 record with every optional field filled, so round trips can show that the
    ''' passwords, the macro book, the read-only text TRUE and reference style 2 all survive.
    ''' </summary>
    Private Shared ReadOnly RecordB As String = Record("Book2.xlsm", "1", "Book2.xlam", "pw", "Init.xlsm", SavedTime.ToString(), "", "TRUE", "2")

    <Fact>
    Public Sub StartLoadsSavedEntriesAtSavedPlace()
        ' Two records joined by vbNewLine, the same form the close writes back, so the start has
        ' to split them and keep their order.
        ProgramMy.MySettings.Default.MakeExcelData = RecordA & vbNewLine & RecordB
        ' This differs from the 100,100 the base constructor saves, so the first assertion only
        ' passes if the start restores this place.
        ProgramMy.MySettings.Default.FormLocation = New Point(200, 150)
        Dim objLocation As Point
        Dim blnMenus As Boolean
        ' The callback runs once the window is up. It reads the window's state and then closes it,
        ' which ends the message loop so Run can return.
        Dim objScript As UiScript = MainScript().When(Of frmMakeExcelTool1)(Sub(objMain)
                                                                                  objLocation = objMain.Location
                                                                                  ' AndAlso makes this true only if both menus are on;
                                                                                  ' the next test shows they are both off with an
                                                                                  ' empty table.
                                                                                  blnMenus = objMain.MNU_EDIT_DATA.Enabled AndAlso objMain.MNU_EXPORT.Enabled
                                                                                  objMain.Close()
                                                                              End Sub)
        ' Starts through the project's application object with no arguments instead of RunMain, so
        ' the program's own startup, not only the form, loads the settings.
        objScript.Run(Sub() ProgramMy.MyProject.Application.Run(New String() {}))

        Assert.Equal(New Point(200, 150), objLocation)
        Assert.True(blnMenus)
        ' Order is kept: the first line of the setting becomes entry 0.
        Assert.Equal({"Book1.xlsx", "Book2.xlsm"}, g_tblMakeExcelData.Select(Function(typData) typData.SrcFilename))
        Assert.Equal("Book2.xlam", g_tblMakeExcelData(1).DstFilename)
    End Sub

    <Fact>
    Public Sub ImportedTableExportsAsTheSameRecords()
        ' The file dialog is accepted with the name the program puts in it, so the file is placed
        ' in the export folder the base constructor set as g_strExportPathname.
        Dim strImport As String = Path.Combine(ExportFolder, "MakeExcelTool1.param")
        File.WriteAllLines(strImport, {RecordA, RecordB})
        Dim blnMenusBefore, blnMenusAfter As Boolean
        Dim objScript As UiScript = MainScript()
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain)
                                                  ' OrElse makes this false only when both menus are
                                                  ' off, as they must be with the empty table the base
                                                  ' constructor leaves.
                                                  blnMenusBefore = objMain.MNU_EDIT_DATA.Enabled OrElse objMain.MNU_EXPORT.Enabled
                                                  ' Import first asks for confirmation, which is
                                                  ' answered Yes, and then opens a file dialog, which
                                                  ' AcceptFileDialog accepts.
                                                  objMain.MNU_IMPORT.PerformClick()
                                              End Sub).Answer(DialogResult.Yes).When(Of Form)(AddressOf AcceptFileDialog)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain)
                                                  blnMenusAfter = objMain.MNU_EDIT_DATA.Enabled AndAlso objMain.MNU_EXPORT.Enabled
                                                  File.Delete(strImport)
                                                  ' Export opens a save dialog; the exported name
                                                  ' matches MakeExcelTool1_*.param, which the import
                                                  ' file's name does not.
                                                  objMain.MNU_EXPORT.PerformClick()
                                              End Sub).When(Of Form)(AddressOf AcceptFileDialog)
        ' Closing after the import writes the changed table back to the settings, which the last
        ' assertion checks.
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.Close())
        RunMain(objScript)

        Assert.False(blnMenusBefore)
        Assert.True(blnMenusAfter)
        Assert.Equal(2, g_tblMakeExcelData.Length)
        Dim strExported As String = Directory.GetFiles(ExportFolder, "MakeExcelTool1_*.param").Single()
        ' Line-for-line equality shows that export writes the same nine-field layout, trailing tab
        ' included, that import reads.
        Assert.Equal({RecordA, RecordB}, File.ReadAllLines(strExported))
        ' The close saved the imported table, so the import must have marked the table as changed.
        Assert.Equal(RecordA & vbNewLine & RecordB, ProgramMy.MySettings.Default.MakeExcelData)
    End Sub

    <Fact>
    Public Sub ImportTakesRecordsOfFiveFields()
        ' The lower bound is one second early, so a time stamped during the run still falls in
        ' range if it was kept to whole seconds.
        Dim dtmStart As DateTime = Now.AddSeconds(-1)
        ' Only the first five fields are given: source, type, output name, password and macro
        ' book.
        File.WriteAllLines(Path.Combine(ExportFolder, "MakeExcelTool1.param"), {Record("Book1.xlsx", "0", "Book1.xltx", "pw", "Init.xlsm")})
        Dim objScript As UiScript = MainScript()
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.MNU_IMPORT.PerformClick()).Answer(DialogResult.Yes).When(Of Form)(AddressOf AcceptFileDialog)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.Close())
        RunMain(objScript)

        ' Single also proves that no extra entry was made from the file.
        Dim typData As g_typMakeExcelData = g_tblMakeExcelData.Single()
        ' The missing fields take defaults (a blank second password, not read-only and reference
        ' style 0), while the given fields are kept.
        Assert.Equal({"Book1.xltx", "pw", "Init.xlsm", "", "False", "0"},
                     {typData.DstFilename, typData.DstPassword, typData.InitFilename, typData.DstPassword2, typData.DstReadOnly.ToString(), typData.ReferenceStyle.ToString()})
        ' With no time in the record, the import stamps the entry with the current time.
        Assert.InRange(typData.UpdateTime, dtmStart, Now)
    End Sub

    <Fact>
    Public Sub ImportListsEveryBadLineAndKeepsTheTable_EmptyFileReported()
        ' A table is already in place, so the assertions can show that failed imports leave it
        ' alone.
        ProgramMy.MySettings.Default.MakeExcelData = RecordA
        Dim strImport As String = Path.Combine(ExportFolder, "MakeExcelTool1.param")
        ' The first line has a .txt source, the second has type 7 and the third has only two
        ' fields. The fourth is a type 1 record with a template name and a .txt macro book. The
        ' last line is valid, yet the bad lines make the whole file rejected.
        File.WriteAllLines(strImport, {Record("Bad.txt", "0", "Bad.xltx", "", "", "", "", "", "0"),
                                       Record("Good.xlsx", "7", "Good.xltx", "", "", "", "", "", "0"),
                                       "Short.xlsx" & vbTab & "0",
                                       Record("Book.xlsx", "1", "Book.xltx", "", "Init.txt", "", "", "", "0"),
                                       RecordB})
        Dim objScript As UiScript = MainScript()
        ' After the confirmation and the file dialog, a single message lists the faults and is
        ' answered OK.
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.MNU_IMPORT.PerformClick()) _
                 .Answer(DialogResult.Yes).When(Of Form)(AddressOf AcceptFileDialog).Answer(DialogResult.OK)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain)
                                                  ' Empties the same file, so the second import
                                                  ' reaches the empty-file case through the same
                                                  ' dialog steps.
                                                  File.WriteAllText(strImport, String.Empty)
                                                  objMain.MNU_IMPORT.PerformClick()
                                              End Sub).Answer(DialogResult.Yes).When(Of Form)(AddressOf AcceptFileDialog).Answer(DialogResult.OK)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.Close())
        RunMain(objScript)

        ' All the faults come in one message, one line per fault, and that message is found by how
        ' its first line starts.
        Dim strErrors As String = objScript.Messages.Single(Function(strMessage) strMessage.StartsWith("1レコード目"))
        ' Records are counted from 1, and a record with two faults gives two lines, here the
        ' fourth record's add-in name and macro book name. The second record's .xlsx source
        ' passes, so only its type is reported.
        Assert.Equal({"1レコード目：ワークブックファイル名がタイプ不一致(Bad.txt)",
                      "2レコード目：処理タイプが範囲外(7)",
                      "3レコード目：レコード項目数不正",
                      "4レコード目：アドインファイル名がタイプ不一致(Book.xltx)",
                      "4レコード目：初期化マクロブックファイル名がタイプ不一致(Init.txt)"}, strErrors.Split({vbNewLine}, StringSplitOptions.None))
        ' The empty file is reported in its own message, the last one shown.
        Assert.Equal("指定ファイルには内容が登録されていません。", objScript.Messages.Last())
        ' Neither import changed the table or the saved text.
        Assert.Equal({"Book1.xlsx"}, g_tblMakeExcelData.Select(Function(typData) typData.SrcFilename))
        Assert.Equal(RecordA, ProgramMy.MySettings.Default.MakeExcelData)
    End Sub

    <Fact>
    Public Sub SavedRecordLayout_ShortRecordBlankTimeAndReadOnlyText()
        Dim dtmStart As DateTime = Now.AddSeconds(-1)
        ' The first record has only eight fields and no trailing tab, so its reference style is
        ' missing. The second has a blank time and the read-only text True in mixed case.
        ProgramMy.MySettings.Default.MakeExcelData = String.Join(vbNewLine, {
            "Short.xlsx" & vbTab & "0" & vbTab & "Short.xltx" & vbTab & vbTab & vbTab & SavedTime.ToString() & vbTab & vbTab & "TRUE",
            Record("Blank.xlsx", "2", "Blank2.xlsx", "", "", "", "pw2", "True", "2")})
        ' The window only opens and closes: the load fills the table and the close may write it
        ' back.
        RunMain(MainScript().When(Of frmMakeExcelTool1)(Sub(objMain) objMain.Close()))

        Dim typShort As g_typMakeExcelData = g_tblMakeExcelData(0)
        Dim typBlank As g_typMakeExcelData = g_tblMakeExcelData(1)
        ' A missing reference style reads as 0, TRUE reads as read-only, and the saved time is
        ' kept.
        Assert.Equal({0, True, SavedTime}, New Object() {typShort.ReferenceStyle, typShort.DstReadOnly, typShort.UpdateTime})
        ' The mixed-case True reads as not read-only, while the second password is kept.
        Assert.Equal({2, False, "pw2"}, New Object() {typBlank.ReferenceStyle, typBlank.DstReadOnly, typBlank.DstPassword2})
        ' A blank time is filled with the current time when the settings are loaded.
        Assert.InRange(typBlank.UpdateTime, dtmStart, Now)
        ' A filled-in time marks the table changed, so the close writes it back with the time in it.
        Assert.Contains("Blank2.xlsx" & vbTab & vbTab & vbTab & typBlank.UpdateTime.ToString(), ProgramMy.MySettings.Default.MakeExcelData)
    End Sub

    <Fact>
    Public Sub InitialiseAfterAChangeLeavesNoEntries()
        ' There is something to lose, so an empty setting afterwards shows that the initialise
        ' cleared it.
        ProgramMy.MySettings.Default.MakeExcelData = RecordA
        Dim objScript As UiScript = MainScript()
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain)
                                                  ' The entries were changed earlier in this run (an import, an edit, a deletion...).
                                                  g_swNeedUpdate = True
                                                  objMain.MNU_INITIALIZE.PerformClick()
                                              End Sub).Answer(DialogResult.Yes)
        RunMain(objScript)

        ' Even with g_swNeedUpdate set, which would make a close save the table, the setting ends
        ' up empty.
        Assert.Equal(String.Empty, ProgramMy.MySettings.Default.MakeExcelData)
    End Sub

    <Fact>
    Public Sub ShortcutWrittenOnTheDesktop_ExistingOneKeptAndReported()
        Dim strDesktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ' Makes sure the desktop folder exists where it is missing, so the shortcut can be
        ' written.
        Directory.CreateDirectory(strDesktop)
        Dim strShortcut As String = Path.Combine(strDesktop, "Excelテンプレート・アドイン作成.lnk")
        ' Starts with no shortcut, so the first click has to create it.
        File.Delete(strShortcut)
        Dim aryFirst() As String = Nothing
        Dim objScript As UiScript = MainScript()
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.MNU_MAKE_SHORTCUT.PerformClick())
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain)
                                                  ' The shortcut is read as text lines of key=value
                                                  ' pairs. It is read here, between the clicks,
                                                  ' because the Finally block deletes it after the
                                                  ' run.
                                                  aryFirst = File.ReadAllLines(strShortcut)
                                                  ' The second click finds the shortcut already there,
                                                  ' keeps it and shows a message, which is answered
                                                  ' OK.
                                                  objMain.MNU_MAKE_SHORTCUT.PerformClick()
                                              End Sub).Answer(DialogResult.OK)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.Close())
        Try
            RunMain(objScript)
        Finally
            ' The shortcut is removed even when the run fails, so none is left on the desktop.
            File.Delete(strShortcut)
        End Try

        ' The first entry holds the target path. The third and fourth hold the window style and
        ' the description from the assembly. The second entry is not checked.
        Assert.Equal("TargetPath=" & Application.ExecutablePath, aryFirst(0))
        Assert.Equal({"WindowStyle=1", "Description=" & GetType(frmMakeExcelTool1).Assembly.GetCustomAttribute(Of AssemblyDescriptionAttribute)().Description},
                     {aryFirst(2), aryFirst(3)})
        ' The notice about an existing shortcut is the last message shown.
        Assert.StartsWith("既にデスクトップのショートカットの作成されています。", objScript.Messages.Last())
    End Sub

    <Fact>
    Public Sub VersionShowsTheProjectFacts()
        Dim aryShown() As String = Nothing
        Dim objScript As UiScript = MainScript()
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.MNU_VERSION.PerformClick())
        ' The version dialog is closed by its OK button, which returns control to the main window
        ' for the Close step.
        objScript.When(Of dlgShowVersion)(Sub(objVersion)
                                               aryShown = {objVersion.LBL_TITLE.Text, objVersion.LBL_VERSION.Text, objVersion.LBL_COPYRIGHT.Text, objVersion.LBL_DESCRIPTION.Text}
                                               objVersion.BTN_OK.PerformClick()
                                           End Sub)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.Close())
        RunMain(objScript)

        Dim objProgram As Assembly = GetType(frmMakeExcelTool1).Assembly
        ' Each label shows one assembly attribute; the version label puts the version number after
        ' a fixed prefix.
        Assert.Equal({objProgram.GetCustomAttribute(Of AssemblyTitleAttribute)().Title,
                      "バージョン " & objProgram.GetName().Version.ToString(),
                      objProgram.GetCustomAttribute(Of AssemblyCopyrightAttribute)().Copyright,
                      objProgram.GetCustomAttribute(Of AssemblyDescriptionAttribute)().Description}, aryShown)
        ' Checks the title text itself, not only that it matches the attribute.
        Assert.Equal("Excelテンプレート・アドイン作成", aryShown(0))
    End Sub

    ''' <summary>Under Mono the shell opens no document, so each menu shows its warning; the files are where the code looks.</summary>
    <Fact>
    Public Sub OverviewAndMacroBookTemplateMenus()
        Dim objScript As UiScript = MainScript()
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.MNU_HELP.PerformClick()).Answer(DialogResult.OK)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.MNU_MAKE_MACROBOOK.PerformClick()).Answer(DialogResult.OK)
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain) objMain.Close())
        RunMain(objScript)

        ' Both files are looked for beside the program's assembly.
        Dim strFolder As String = Path.GetDirectoryName(GetType(frmMakeExcelTool1).Assembly.Location)
        Assert.True(File.Exists(Path.Combine(strFolder, "Excelテンプレート・アドイン作成.txt")))
        Assert.True(File.Exists(Path.Combine(strFolder, "初期化マクロブック(原紙).xltm")))
    End Sub

    <Fact>
    Public Sub LaterLaunchHandsItsWorkbookToTheRunningWindow()
        ' A real file, so the second argument names an existing workbook while the first argument
        ' does not.
        Dim strBook As String = NewBook(BookFolder, "Later.xlsx")
        Dim strShownSource As String = Nothing
        Dim objScript As UiScript = MainScript()
        objScript.When(Of frmMakeExcelTool1)(
            Sub(objMain)
                ' A missing path comes before the book; the second constructor argument asks for
                ' the window to be brought forward.
                Dim objArgs As New StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)({"no such file", strBook}), True)
                ' OnStartupNextInstance is protected on WindowsFormsApplicationBase, so reflection
                ' raises it on the running application, as a second launch of the program would.
                GetType(WindowsFormsApplicationBase).GetMethod("OnStartupNextInstance", BindingFlags.Instance Or BindingFlags.NonPublic) _
                    .Invoke(ProgramMy.MyProject.Application, {objArgs})
            End Sub)
        objScript.When(Of dlgDataEntryForm)(Sub(objEntry)
                                                 ' The entry dialog shows the source by its file name
                                                 ' only, not the full path.
                                                 strShownSource = objEntry.TXT_SRC_FILENAME.Text
                                                 ' Chooses workbook output, renames the output and
                                                 ' sets make mode 2 before OK is pressed in a
                                                 ' separate step.
                                                 objEntry.OPT_WORKBOOK.Checked = True
                                                 objEntry.TXT_DST_FILENAME.Text = "Later2.xlsx"
                                                 objEntry.OPT_MAKE_MODE2.Checked = True
                                             End Sub).When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.BTN_OK.PerformClick()).Answer(DialogResult.Yes)
        RunMain(objScript)

        Assert.Equal("Later.xlsx", strShownSource)
        ' Only the existing book became an entry; the missing path added nothing.
        Assert.Equal("Later2.xlsx", g_tblMakeExcelData.Single().DstFilename)
    End Sub

    <Fact>
    Public Sub CloseSavesPlaceFoldersAndChangedEntries()
        ProgramMy.MySettings.Default.MakeExcelData = RecordA
        Dim objScript As UiScript = MainScript()
        ' Changes the place, both folders and one entry, and marks the table as changed so the
        ' close writes it back.
        objScript.When(Of frmMakeExcelTool1)(Sub(objMain)
                                                  objMain.Location = New Point(240, 180)
                                                  g_strInitMacroPathname = "/srv/macro"
                                                  g_strExportPathname = "/srv/export"
                                                  ' Only the first entry's output name changes, so the
                                                  ' saved text should differ from RecordA in that
                                                  ' field alone.
                                                  g_tblMakeExcelData(0).DstFilename = "Book1.xlt"
                                                  g_swNeedUpdate = True
                                                  objMain.Close()
                                              End Sub)
        RunMain(objScript)

        With ProgramMy.MySettings.Default
            Assert.Equal({New Point(240, 180), "/srv/macro", "/srv/export"}, New Object() {.FormLocation, .InitMacroPathname, .ExportPathname})
            Assert.Equal(RecordA.Replace("Book1.xltx", "Book1.xlt"), .MakeExcelData)
        End With
    End Sub

End Class
