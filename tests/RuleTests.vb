''' <summary>The module rules: the search filter, the shortened folder name and the confirmation text.</summary>
Public Class RuleTests : Inherits ProgramTest

    ''' <summary>
    ''' Modes come in pairs: on the same text, each odd mode gives the complement of the mode before
    ''' it, and case is ignored. Mode 0 on column 0 with beta.xlsm gives 1, and mode 1 with
    ''' BETA.XLSM gives 0,2. Mode 7 with a gives nothing, since every source name contains an a.
    ''' </summary>
    <Theory>
    <InlineData(False, -1, -1, "", "0,1,2")>
    <InlineData(True, 0, 0, "beta.xlsm", "1")>
    <InlineData(True, 0, 1, "BETA.XLSM", "0,2")>
    <InlineData(True, 1, 2, "al", "0")>
    <InlineData(True, 1, 3, "AL", "1,2")>
    <InlineData(True, 2, 4, ".XLSM", "1")>
    <InlineData(True, 2, 5, ".xlsm", "0,2")>
    <InlineData(True, 0, 6, "mm", "2")>
    <InlineData(True, 0, 7, "a", "")>
    Public Sub ItemNoList_EightModesOnThreeColumns(ByVal blnUseSearch As Boolean, ByVal intColumn As Integer, ByVal intMode As Integer,
                                                         ByVal strText As String, ByVal strExpected As String)
        ' Three entries, so the results are indices 0 to 2 in table order.
        g_tblMakeExcelData = {Entry("Alpha.xlsx", 0, "alpha.xltx"), Entry("Beta.xlsm", 1, "Beta.xlam", "init.xlsm"), Entry("Gamma.xls", 2, "Gamma2.xls")}

        ' Indices are joined with commas, and no match gives an empty string. With searching off,
        ' every index comes back whatever the other arguments are.
        Assert.Equal(strExpected, String.Join(",", FP_GetItemNoList(blnUseSearch, intColumn, intMode, strText)))
    End Sub

    ''' <summary>
    ''' At size 16 the path loses aaaa and bbbb, because keeping bbbb would give
    ''' /...\bbbb/cccc/dddd, 19 characters. The root stays in front of ...\, and a UNC path keeps
    ''' //server as its root. At size 5 the last name stays even though the result is longer than 5.
    ''' </summary>
    <Theory>
    <InlineData("/short/path", 100, "/short/path")>
    <InlineData("/aaaa/bbbb/cccc/dddd", 16, "/...\cccc/dddd")>
    <InlineData("//server/share/folder/file", 20, "//server/...\file")>
    <InlineData("/aaaa/bbbb/cccc/dddd", 5, "/...\dddd")>
    Public Sub DisplayPathDropsLeadingFoldersUntilItFits(ByVal strPath As String, ByVal intSize As Integer, ByVal strExpected As String)
        Assert.Equal(strExpected, FP_GetDispPathName(strPath, intSize))
    End Sub

    <Fact>
    Public Sub CommitMessageForOneAndForSeveralEntries()
        ' The source sits in BookFolder, and the closing text names that folder as the place the
        ' files are saved.
        Dim strSource As String = Path.Combine(BookFolder, "Book.xlsx")
        Dim strTail As String = "保存先は" & vbCrLf & BookFolder & vbCrLf & "です。" & vbCrLf &
                                "同じ名前のファイルが既に存在している場合は上書きされます。" & vbCrLf & vbCrLf & "よろしいですね。" & vbCrLf
        Dim strLine As String = "-----------------------------------------------------"

        ' With one entry there are no separator lines or numbers, and the macro book is shown by
        ' its file name even though a full path is given.
        Assert.Equal("ワークブック「Book.xlsx」から" & vbCrLf & "テンプレート「Book.xltx」を作成します。" & vbCrLf &
                     "初期化マクロは「Init.xlsm」です。" & vbCrLf & vbCrLf & strTail,
                     FP_EditCommitMSG({Entry(strSource, 0, "Book.xltx", strInit:=Path.Combine(MacroFolder, "Init.xlsm"))}))
        ' With several entries, each entry starts after a dashed line and gets a circled number.
        ' The macro book line follows only the entry that has one.
        Assert.Equal("ワークブック「Book.xlsx」から" & vbCrLf & strLine & vbCrLf & "① アドイン「Book.xlam」を作成します。" & vbCrLf &
                     strLine & vbCrLf & "② ワークブック「Copy.xlsx」を作成します。" & vbCrLf & "初期化マクロは「Init.xlsm」です。" & vbCrLf &
                     strLine & vbCrLf & strTail,
                     FP_EditCommitMSG({Entry(strSource, 1, "Book.xlam"), Entry(strSource, 2, "Copy.xlsx", strInit:="Init.xlsm")}))
        ' The twenty-first entry is numbered (21) instead of with a circled digit.
        Assert.Contains(strLine & vbCrLf & "(21) アドイン「Book21.xlam」を作成します。",
                        FP_EditCommitMSG(Enumerable.Range(1, 21).Select(Function(intNo) Entry(strSource, 1, "Book" & intNo & ".xlam")).ToArray()))
    End Sub

End Class
