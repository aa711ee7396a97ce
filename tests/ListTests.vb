Imports System.Globalization

''' <summary>The registration list: edit and delete, its columns, search, Excel output and the bulk reference style.</summary>
Public Class ListTests : Inherits ProgramTest

    ''' <summary>
    ''' Sets the current cell as well as raising OnCellClick, since a real click does both.
    ''' </summary>
    Private Shared Sub ClickRow(ByVal objList As dlgDataListForm, ByVal intRow As Integer)
        objList.DGV_ICHIRAN.CurrentCell = objList.DGV_ICHIRAN.Rows(intRow).Cells(1)
        Raise(objList.DGV_ICHIRAN, "OnCellClick", New DataGridViewCellEventArgs(1, intRow))
    End Sub

    ''' <summary>
    ''' Reads one column's cell values as strings, in row order.
    ''' </summary>
    Private Shared Function ColumnText(ByVal objList As dlgDataListForm, ByVal intColumn As Integer) As String()
        Return objList.DGV_ICHIRAN.Rows.Cast(Of DataGridViewRow).Select(Function(objRow) CStr(objRow.Cells(intColumn).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Row 1 is edited to B2.xlam, then row 0 is deleted through its entry dialog's menu. The list
    ''' and the global table both keep B2 and C, and the change flag is raised.
    ''' </summary>
    <Fact>
    Public Sub RowEditedThenDeletedAndTheRestRenumbered()
        g_tblMakeExcelData = {Entry("A.xlsx", 0, "A.xltx"), Entry("B.xlsx", 1, "B.xla"), Entry("C.xlsx", 2, "C.xlsm")}
        Dim aryAfterEdit() As String = Nothing, aryIndex() As String = Nothing, aryAfterDelete() As String = Nothing
        Dim objScript As New UiScript()
        objScript.When(Of dlgDataListForm)(Sub(objList) ClickRow(objList, 1))
        objScript.When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.TXT_DST_FILENAME.Text = "B2.xlam") _
                 .When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.BTN_OK.PerformClick()).Answer(DialogResult.Yes)
        objScript.When(Of dlgDataListForm)(Sub(objList)
                                                ' Column 3 shows the destination names.
                                                aryAfterEdit = ColumnText(objList, 3)
                                                ClickRow(objList, 0)
                                            End Sub)
        objScript.When(Of dlgDataEntryForm)(Sub(objEntry) objEntry.MNU_DELETE.PerformClick()).Answer(DialogResult.Yes)
        objScript.When(Of dlgDataListForm)(Sub(objList)
                                                aryIndex = ColumnText(objList, 0)
                                                aryAfterDelete = ColumnText(objList, 3)
                                                objList.Close()
                                            End Sub)
        ShowDialog(objScript, New dlgDataListForm())

        Assert.Equal({"A.xltx", "B2.xlam", "C.xlsm"}, aryAfterEdit)
        ' The index column is renumbered from 0 after the delete, so the former rows 1 and 2 now
        ' read 0 and 1.
        Assert.Equal({"0", "1"}, aryIndex)
        Assert.Equal({"B2.xlam", "C.xlsm"}, aryAfterDelete)
        Assert.Equal({"B2.xlam", "C.xlsm"}, g_tblMakeExcelData.Select(Function(typData) typData.DstFilename))
        Assert.True(g_swNeedUpdate)
    End Sub

    ''' <summary>
    ''' Saved widths, column order, place and size are applied on opening. The reset menu, once
    ''' confirmed, puts back the designed widths and order, and closing writes the current layout
    ''' back to the settings.
    ''' </summary>
    <Fact>
    Public Sub ListKeepsColumnsAndPlace_ResetRestoresTheDesign()
        g_tblMakeExcelData = {Entry("A.xlsx", 0, "A.xltx")}
        With ProgramMy.MySettings.Default
            ' Seven comma-separated values, one per column, in column order.
            .DataList_Width = "30,100,80,150,30,200,145"
            ' Columns 1 and 2 are swapped here, so column 2 shows at display index 1.
            .DataList_DisplayIndex = "0,2,1,3,4,5,6"
            .DataList_FormLocation = New Point(50, 60)
            .DataList_FormSize = New Size(700, 400)
        End With
        Dim aryRestored() As Integer = Nothing, aryReset() As Integer = Nothing
        Dim objBounds As Rectangle
        Dim objScript As New UiScript()
        objScript.When(Of dlgDataListForm)(Sub(objList)
                                                aryRestored = {objList.DGV_ICHIRAN.Columns(1).Width, objList.DGV_ICHIRAN.Columns(2).DisplayIndex}
                                                objBounds = objList.Bounds
                                                objList.MNU_COL_RESET.PerformClick()
                                            End Sub).Answer(DialogResult.Yes)
        objScript.When(Of dlgDataListForm)(Sub(objList)
                                                aryReset = {objList.DGV_ICHIRAN.Columns(1).Width, objList.DGV_ICHIRAN.Columns(2).DisplayIndex}
                                                objList.DGV_ICHIRAN.Columns(3).Width = 222
                                                objList.Location = New Point(70, 80)
                                                objList.Close()
                                            End Sub)
        ShowDialog(objScript, New dlgDataListForm())

        ' Column 1 comes back at the stored 100 and column 2 at display index 1.
        Assert.Equal({100, 1}, aryRestored)
        Assert.Equal(New Rectangle(50, 60, 700, 400), objBounds)
        ' After the reset, column 1 has the designed 150 and column 2 is back at place 2.
        Assert.Equal({150, 2}, aryReset)
        With ProgramMy.MySettings.Default
            ' On close, widths are read from the grid, so the reset value 150 and the new 222 are
            ' saved along with the design's order.
            Assert.Equal({"30,150,80,222,30,200,145", "0,1,2,3,4,5,6"}, {.DataList_Width, .DataList_DisplayIndex})
            Assert.Equal(New Point(70, 80), .DataList_FormLocation)
        End With
    End Sub

    ''' <summary>
    ''' An empty search reports all three missing choices in one message. A filled search narrows
    ''' the list and shows the count and the clear menu.
    ''' </summary>
    <Fact>
    Public Sub SearchFiltersTheList_MissingChoicesReported()
        g_tblMakeExcelData = {Entry("A.xlsx", 0, "A.xltx"), Entry("B.xlsx", 1, "B.xla"), Entry("C.xlsx", 0, "C.xlt")}
        Dim aryShown() As String = Nothing
        Dim strCount As String = Nothing
        Dim blnClearShown As Boolean
        Dim objScript As New UiScript()
        objScript.When(Of dlgDataListForm)(Sub(objList) objList.MNU_KENSAKU.PerformClick())
        objScript.When(Of dlgSearchForm)(Sub(objSearch) objSearch.BTN_OK.PerformClick()).Answer(DialogResult.OK)
        objScript.When(Of dlgSearchForm)(Sub(objSearch)
                                              objSearch.CBO_KOUMOKU.SelectedIndex = 1
                                              objSearch.CBO_JOKEN.SelectedIndex = 4
                                              ' The spaces around .xlt are not part of the match,
                                              ' since C.xlt is still found.
                                              objSearch.TXT_NAIYOU.Text = " .xlt "
                                              objSearch.BTN_OK.PerformClick()
                                          End Sub)
        objScript.When(Of dlgDataListForm)(Sub(objList)
                                                aryShown = ColumnText(objList, 3)
                                                strCount = objList.STS_KENSU.Text
                                                blnClearShown = objList.MNU_KAIJO.Visible
                                                objList.Close()
                                            End Sub)
        ShowDialog(objScript, New dlgDataListForm())

        ' The three missing-choice messages are joined by new lines into one box.
        Assert.Equal(String.Join(vbNewLine, "「項目」が選択されていません。", "「条件」が選択されていません。", "「内容」が指定されていません。"), objScript.Messages.Single())
        Assert.Equal({"C.xlt"}, aryShown)
        Assert.Equal("(1件)", strCount)
        Assert.True(blnClearShown)
    End Sub

    ''' <summary>
    ''' The Excel menu shows the captioned box with the shared captions and guide. It then fills a
    ''' sheet from the output template kept beside the program's assembly.
    ''' </summary>
    <Fact>
    Public Sub ShownRowsWrittenToExcelFromRow3()
        g_tblMakeExcelData = {Entry("A.xlsx", 0, "A.xltx", strPassword:="p"), Entry("B.xlsx", 1, "B.xla", strInit:="Init.xlsm", blnReadOnly:=True),
                              Entry("C.xlsx", 2, "C.xlsm", strPassword2:="w")}
        Dim aryCaptions() As String = Nothing
        Dim strGuide As String = Nothing
        Dim objScript As New UiScript()
        objScript.When(Of dlgDataListForm)(Sub(objList) objList.MNU_EXCEL.PerformClick())
        objScript.When(Of dlgMessageBox2REx)(Sub(objDialog)
                                                  aryCaptions = {objDialog.BTN_1.Text, objDialog.BTN_2.Text, objDialog.BTN_3.Text}
                                                  strGuide = objDialog.LBL_ADD_MESSAGE.Text
                                                  UiScript.Press(objDialog, DialogResult.Yes)
                                              End Sub)
        objScript.When(Of dlgDataListForm)(Sub(objList) objList.Close())
        Dim aryExcel() As String = ExcelOutput(Sub() ShowDialog(objScript, New dlgDataListForm()))

        Assert.Equal(g_tblExcelButtonText, aryCaptions)
        Assert.Equal(g_cnsExcelMessageGuide, strGuide)
        ' The template is added as a new book whose name is the template's name plus 1.
        Assert.Contains("Excel: Add " & Path.Combine(Path.GetDirectoryName(GetType(dlgShowExcelForm).Assembly.Location), "prnMakeExcelTool1.xltx") & " as prnMakeExcelTool11", aryExcel)
        ' The last column is the saved time as an OLE Automation date number, written with
        ' invariant culture so the expectation does not depend on the decimal separator.
        Dim strSerial As String = SavedTime.ToOADate().ToString(CultureInfo.InvariantCulture)
        ' Each shown row gives one line from sheet row 3 on: sheet row, list number from 1,
        ' source, type name (0 Template, 1 Addin, 2 Workbook) and destination. Then come marks for
        ' the password, the second password and read-only, then the init macro and the saved time.
        Assert.Equal({"Excel: 3" & vbTab & "1" & vbTab & "A.xlsx" & vbTab & "Template" & vbTab & "A.xltx" & vbTab & "○" & vbTab & vbTab & vbTab & vbTab & strSerial,
                      "Excel: 4" & vbTab & "2" & vbTab & "B.xlsx" & vbTab & "Addin" & vbTab & "B.xla" & vbTab & vbTab & vbTab & "○" & vbTab & "Init.xlsm" & vbTab & strSerial,
                      "Excel: 5" & vbTab & "3" & vbTab & "C.xlsx" & vbTab & "Workbook" & vbTab & "C.xlsm" & vbTab & vbTab & "○" & vbTab & vbTab & vbTab & strSerial},
                     aryExcel.SkipWhile(Function(strLine) Not strLine.StartsWith("Excel: Visible")).Skip(1))
    End Sub

    ''' <summary>
    ''' The export form searches on its own: column 0, mode 0 and B.xlsx match no entry, so nothing
    ''' is written after the sheet is made visible.
    ''' </summary>
    <Fact>
    Public Sub NoMatchingRowWritesNothingOverTheHeader()
        g_tblMakeExcelData = {Entry("A.xlsx", 0, "A.xltx")}
        Dim objScript As New UiScript()
        Dim aryExcel() As String = ExcelOutput(Sub() ShowDialog(objScript, New dlgShowExcelForm() With {
                                                   .prpUseSearch = True, .prpSearchColInfo = 0, .prpSearchMode = 0, .prpSearchNaiyou = "B.xlsx"}))

        Assert.Equal({"Excel: Visible prnMakeExcelTool11 Sheet1"}, aryExcel.SkipWhile(Function(strLine) Not strLine.StartsWith("Excel: Visible")))
    End Sub

    ''' <summary>
    ''' A and D have no init macro and hold styles 0 and 2; B and C have one and hold 1 and 2. The
    ''' _ALL options set every entry. The A1 and R1C1 _SEL options change only entries without an
    ''' init macro (A1_SEL gives 1,1,2,1), and NON_SEL changes only those with one (0,0,0,2).
    ''' </summary>
    <Theory>
    <InlineData("OPT_REF_NON_ALL", "0,0,0,0")>
    <InlineData("OPT_REF_A1_ALL", "1,1,1,1")>
    <InlineData("OPT_REF_R1C1_ALL", "2,2,2,2")>
    <InlineData("OPT_REF_A1_SEL", "1,1,2,1")>
    <InlineData("OPT_REF_R1C1_SEL", "2,1,2,2")>
    <InlineData("OPT_REF_NON_SEL", "0,0,0,2")>
    Public Sub BulkReferenceStyleChangesTheNamedEntries(ByVal strOption As String, ByVal strExpected As String)
        ' The fourth and fifth positional Entry arguments are the init macro book and the
        ' reference style.
        g_tblMakeExcelData = {Entry("A.xlsx", 0, "A.xltx", intReference:=0), Entry("B.xlsx", 0, "B.xltx", "Init.xlsm", 1),
                              Entry("C.xlsx", 0, "C.xltx", "Init.xlsm", 2), Entry("D.xlsx", 0, "D.xltx", intReference:=2)}
        Dim objScript As New UiScript()
        objScript.When(Of dlgChangeReferenceStyle)(Sub(objDialog)
                                                        CType(objDialog.Controls.Find(strOption, True).Single(), RadioButton).Checked = True
                                                        objDialog.BTN_OK.PerformClick()
                                                    End Sub).Answer(DialogResult.Yes)
        ShowDialog(objScript, New dlgChangeReferenceStyle())

        Assert.Equal(strExpected, String.Join(",", g_tblMakeExcelData.Select(Function(typData) typData.ReferenceStyle)))
        Assert.True(g_swNeedUpdate)
    End Sub

    ''' <summary>
    ''' With every option cleared, OK reports that nothing was chosen and changes nothing. Cancel
    ''' then closes the dialog with the value and the change flag untouched.
    ''' </summary>
    <Fact>
    Public Sub NoChoiceIsReported()
        g_tblMakeExcelData = {Entry("A.xlsx", 0, "A.xltx", intReference:=1)}
        Dim objScript As New UiScript()
        objScript.When(Of dlgChangeReferenceStyle)(Sub(objDialog)
                                                        For Each objOption As RadioButton In objDialog.GRB_REFERENCE_STYLE.Controls.OfType(Of RadioButton)
                                                            objOption.Checked = False
                                                        Next
                                                        objDialog.BTN_OK.PerformClick()
                                                    End Sub).Answer(DialogResult.OK)
        objScript.When(Of dlgChangeReferenceStyle)(Sub(objDialog) objDialog.BTN_CANCEL.PerformClick())
        ShowDialog(objScript, New dlgChangeReferenceStyle())

        Assert.Equal("一括変更する方法が選択されていません。", objScript.Messages.Single())
        Assert.Equal(1, g_tblMakeExcelData(0).ReferenceStyle)
        Assert.False(g_swNeedUpdate)
    End Sub

End Class
