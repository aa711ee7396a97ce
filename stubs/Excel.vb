'
'   Stand-in for Microsoft Excel (ProgID "Excel.Application"), a host program this machine does
'   not have. It is not Excel: it keeps its open books in memory, writes a saved book with the bytes
'   it was opened from, keeps the values written to cells and runs no VBA. Each call a person would
'   see Excel carry out is written to standard output as one line starting with "Excel:".
'
Imports System.Globalization
Imports System.Runtime.InteropServices

Namespace Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly g_objWorkbooks As Global.Excel.Workbooks
        Private g_blnVisible As Boolean = False
        Friend g_intBookCounter As Integer = 0
        Friend g_objActiveWorkbook As Workbook = Nothing

        Public Property EnableEvents As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public Property Calculation As Integer = -4105
        Public Property WindowState As Integer = -4143
        Public Property ReferenceStyle As Integer = 1

        Public Sub New()
            g_objWorkbooks = New Global.Excel.Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Global.Excel.Workbooks
            Get
                Return g_objWorkbooks
            End Get
        End Property

        ''' <summary>Made visible, it shows every open book's filled cells, one tab-separated row a line.</summary>
        Public Property Visible As Boolean
            Get
                Return g_blnVisible
            End Get
            Set(value As Boolean)
                g_blnVisible = value
                If Not value Then Return
                For Each objBook As Workbook In g_objWorkbooks
                    For Each objSheet As Worksheet In objBook.Worksheets
                        Log("Visible " & objBook.Name & " " & objSheet.Name)
                        objSheet.WriteFilledRows()
                    Next
                Next
            End Set
        End Property

        ''' <summary>"'book'!Macro" runs only when that book is open; no VBA runs here, so the answer is empty.</summary>
        Public Function Run(Macro As String, ParamArray Args() As Object) As Object
            Dim intMark As Integer = Macro.LastIndexOf("!"c)
            Dim strBook As String = If(intMark < 0, String.Empty, Macro.Substring(0, intMark).Trim("'"c))
            Dim objBook As Workbook = g_objWorkbooks.Find(strBook)
            If objBook Is Nothing Then
                Throw New COMException("マクロ '" & Macro & "' を実行できません。ブックが開かれていません。", &H800A03EC)
            End If
            Log("Run " & Macro & "(" & String.Join(", ", Args) & ") active=" & If(g_objActiveWorkbook Is Nothing, "", g_objActiveWorkbook.Name))
            Return String.Empty
        End Function

        Public Sub Quit()
            For Each objBook As Workbook In g_objWorkbooks
                objBook.Close(False)
            Next
            Log("Quit")
        End Sub

        Friend Shared Sub Log(strLine As String)
            Console.Out.WriteLine("Excel: " & strLine)
            Console.Out.Flush()
        End Sub
    End Class

    Public Class Workbooks : Implements IEnumerable
        Private ReadOnly g_objApplication As Application
        Friend ReadOnly g_lstBooks As New List(Of Workbook)

        Friend Sub New(objApplication As Application)
            g_objApplication = objApplication
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return g_lstBooks.Count
            End Get
        End Property

        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
            If Not File.Exists(Filename) Then
                Throw New COMException("'" & Filename & "' が見つかりません。", &H800A03EC)
            End If
            Dim strFullname As String = Path.GetFullPath(Filename)
            ' UpdateLinks and ReadOnly are only logged, unlike Excel, where ReadOnly True opens
            ' the book read-only and UpdateLinks decides whether links are refreshed.
            Application.Log("Open " & strFullname & " UpdateLinks=" & CStr(UpdateLinks) & " ReadOnly=" & CStr([ReadOnly]))
            Return AddBook(New Workbook(g_objApplication, Path.GetFileName(strFullname), strFullname, File.ReadAllBytes(strFullname)))
        End Function

        ''' <summary>A new book from a template file, named like Excel names one: the template's name and a number.</summary>
        Public Function Add(Template As String) As Workbook
            If Not File.Exists(Template) Then
                Throw New COMException("'" & Template & "' が見つかりません。", &H800A03EC)
            End If
            g_objApplication.g_intBookCounter += 1
            Dim strName As String = Path.GetFileNameWithoutExtension(Template) & g_objApplication.g_intBookCounter.ToString()
            Application.Log("Add " & Path.GetFullPath(Template) & " as " & strName)
            Return AddBook(New Workbook(g_objApplication, strName, strName, File.ReadAllBytes(Template)))
        End Function

        Private Function AddBook(objBook As Workbook) As Workbook
            g_lstBooks.Add(objBook)
            g_objApplication.g_objActiveWorkbook = objBook
            Return objBook
        End Function

        ''' <summary>An open book by its name or full path, ignoring case; Nothing when none is open.</summary>
        Friend Function Find(strBook As String) As Workbook
            Return g_lstBooks.Find(Function(objBook) String.Equals(objBook.Name, strBook, StringComparison.OrdinalIgnoreCase) OrElse
                                                     String.Equals(objBook.FullName, strBook, StringComparison.OrdinalIgnoreCase))
        End Function

        ' A copy is walked, so a book may be closed while the books are being walked.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return g_lstBooks.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly g_objApplication As Application
        Private ReadOnly g_bytContent() As Byte
        Private ReadOnly g_objWorksheets As New Sheets()

        Public Property Name As String
        Public Property FullName As String
        Public Property Saved As Boolean = True

        Friend Sub New(objApplication As Application, strName As String, strFullname As String, bytContent() As Byte)
            g_objApplication = objApplication
            Name = strName
            FullName = strFullname
            g_bytContent = bytContent
            ' Every book gets one empty sheet named Sheet1, whatever the file holds, unlike Excel,
            ' which loads the file's own sheets and cells.
            g_objWorksheets.g_lstSheets.Add(New Worksheet("Sheet1"))
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return g_objWorksheets
            End Get
        End Property

        Public Sub Activate()
            g_objApplication.g_objActiveWorkbook = Me
        End Sub

        ''' <summary>Writes the bytes the book came from at Filename; the folder must exist, as in Excel.</summary>
        Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing)
            Dim strFullname As String = Path.GetFullPath(Filename)
            If Not Directory.Exists(Path.GetDirectoryName(strFullname)) Then
                Throw New COMException("'" & Filename & "' にアクセスできません。", &H800A03EC)
            End If
            ' FileFormat and both passwords are only logged, unlike Excel, which saves in the
            ' given format and protects the file with the passwords.
            File.WriteAllBytes(strFullname, g_bytContent)
            Name = Path.GetFileName(strFullname)
            FullName = strFullname
            Saved = True
            Application.Log("SaveAs " & strFullname & " FileFormat=" & CStr(FileFormat) &
                            " Password=" & FP_YesNo(Password) & " WriteResPassword=" & FP_YesNo(WriteResPassword) &
                            " ReadOnlyRecommended=" & CStr(CBool(If(ReadOnlyRecommended, False))) &
                            " ReferenceStyle=" & g_objApplication.ReferenceStyle.ToString())
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' SaveChanges is ignored and nothing is written, unlike Excel, where True saves the
            ' book before closing it.
            If g_objApplication.Workbooks.g_lstBooks.Remove(Me) Then Application.Log("Close " & Name)
            If g_objApplication.g_objActiveWorkbook Is Me Then g_objApplication.g_objActiveWorkbook = Nothing
        End Sub

        Private Shared Function FP_YesNo(objPassword As Object) As String
            Return If(CStr(objPassword) = String.Empty, "no", "yes")
        End Function
    End Class

    Public Class Sheets : Implements IEnumerable
        Friend ReadOnly g_lstSheets As New List(Of Worksheet)

        ''' <summary>A sheet by its 1-based number or its name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                Dim objSheet As Worksheet
                If TypeOf Index Is String Then
                    objSheet = g_lstSheets.Find(Function(objItem) objItem.Name = CStr(Index))
                Else
                    Dim intIndex As Integer = CInt(Index)
                    objSheet = If(intIndex >= 1 AndAlso intIndex <= g_lstSheets.Count, g_lstSheets(intIndex - 1), Nothing)
                End If
                If objSheet Is Nothing Then Throw New COMException("インデックスが有効範囲にありません。", &H8002000B)
                Return objSheet
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return g_lstSheets.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend Const g_cnsMaxRow As Integer = 1048576
        Friend Const g_cnsMaxColumn As Integer = 16384
        ' Key: row * (g_cnsMaxColumn + 1) + column, so the keys sort row by row.
        Friend ReadOnly g_dicCells As New SortedDictionary(Of Long, Object)
        Friend ReadOnly g_dicFormats As New Dictionary(Of String, String)
        Friend ReadOnly g_dicRowHeights As New Dictionary(Of String, Double)
        Private ReadOnly g_objPageSetup As New Global.Excel.PageSetup()

        Public Property Name As String

        Friend Sub New(strName As String)
            Name = strName
        End Sub

        Public ReadOnly Property Cells(RowIndex As Integer, ColumnIndex As Integer) As Global.Excel.Range
            Get
                ' Row and column are not checked, unlike Excel, which fails for 0 or for numbers
                ' past the sheet's last row or column.
                Return New Global.Excel.Range(Me, RowIndex, ColumnIndex, RowIndex, ColumnIndex)
            End Get
        End Property

        ''' <summary>The block from one cell to another.</summary>
        Public ReadOnly Property Range(Cell1 As Global.Excel.Range, Cell2 As Global.Excel.Range) As Global.Excel.Range
            Get
                Return New Global.Excel.Range(Me, Math.Min(Cell1.g_intRow1, Cell2.g_intRow1), Math.Min(Cell1.g_intColumn1, Cell2.g_intColumn1),
                                              Math.Max(Cell1.g_intRow2, Cell2.g_intRow2), Math.Max(Cell1.g_intColumn2, Cell2.g_intColumn2))
            End Get
        End Property

        Public ReadOnly Property PageSetup As Global.Excel.PageSetup
            Get
                Return g_objPageSetup
            End Get
        End Property

        Friend Shared Function FP_CellKey(intRow As Integer, intColumn As Integer) As Long
            Return CLng(intRow) * (g_cnsMaxColumn + 1) + intColumn
        End Function

        ''' <summary>Each row that holds a value: its number, then its cells from column 1, tab-separated.</summary>
        Friend Sub WriteFilledRows()
            Dim intRow As Integer = 0
            Dim lstRow As New List(Of String)
            For Each objCell As KeyValuePair(Of Long, Object) In g_dicCells
                Dim intCellRow As Integer = CInt(objCell.Key \ (g_cnsMaxColumn + 1))
                If intCellRow <> intRow AndAlso lstRow.Count <> 0 Then
                    Application.Log(intRow.ToString() & vbTab & String.Join(vbTab, lstRow))
                    lstRow.Clear()
                End If
                intRow = intCellRow
                Do While lstRow.Count < CInt(objCell.Key Mod (g_cnsMaxColumn + 1)) - 1
                    lstRow.Add(String.Empty)
                Loop
                lstRow.Add(Convert.ToString(objCell.Value, CultureInfo.InvariantCulture))
            Next
            If lstRow.Count <> 0 Then Application.Log(intRow.ToString() & vbTab & String.Join(vbTab, lstRow))
        End Sub
    End Class

    Public Class Range
        Private ReadOnly g_objSheet As Worksheet
        Friend ReadOnly g_intRow1, g_intColumn1, g_intRow2, g_intColumn2 As Integer

        Friend Sub New(objSheet As Worksheet, intRow1 As Integer, intColumn1 As Integer, intRow2 As Integer, intColumn2 As Integer)
            g_objSheet = objSheet
            g_intRow1 = intRow1
            g_intColumn1 = intColumn1
            g_intRow2 = intRow2
            g_intColumn2 = intColumn2
        End Sub

        ''' <summary>A two-dimensional array fills the block from its top left cell, and #N/A the cells past its end; any other value fills every cell.</summary>
        Public WriteOnly Property Value As Object
            Set(objValue As Object)
                Dim aryValue As Array = TryCast(objValue, Array)
                For intRow As Integer = g_intRow1 To g_intRow2
                    For intColumn As Integer = g_intColumn1 To g_intColumn2
                        If aryValue Is Nothing Then
                            g_objSheet.g_dicCells(Worksheet.FP_CellKey(intRow, intColumn)) = objValue
                        ElseIf intRow - g_intRow1 <= aryValue.GetUpperBound(0) - aryValue.GetLowerBound(0) AndAlso
                               intColumn - g_intColumn1 <= aryValue.GetUpperBound(1) - aryValue.GetLowerBound(1) Then
                            g_objSheet.g_dicCells(Worksheet.FP_CellKey(intRow, intColumn)) =
                                aryValue.GetValue(aryValue.GetLowerBound(0) + intRow - g_intRow1, aryValue.GetLowerBound(1) + intColumn - g_intColumn1)
                        Else
                            ' This is stored as the text "#N/A", whereas Excel holds an error
                            ' value in such cells.
                            g_objSheet.g_dicCells(Worksheet.FP_CellKey(intRow, intColumn)) = "#N/A"
                        End If
                    Next
                Next
            End Set
        End Property

        Public ReadOnly Property EntireColumn As Global.Excel.Range
            Get
                Return New Global.Excel.Range(g_objSheet, 1, g_intColumn1, Worksheet.g_cnsMaxRow, g_intColumn2)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Global.Excel.Range
            Get
                Return New Global.Excel.Range(g_objSheet, g_intRow1, 1, g_intRow2, Worksheet.g_cnsMaxColumn)
            End Get
        End Property

        Public WriteOnly Property NumberFormatLocal As String
            Set(strFormat As String)
                g_objSheet.g_dicFormats(Address) = strFormat
            End Set
        End Property

        Public WriteOnly Property RowHeight As Double
            Set(dblHeight As Double)
                g_objSheet.g_dicRowHeights(Address) = dblHeight
            End Set
        End Property

        ''' <summary>The absolute address, as "$A$3:$I$7", "$I:$I" for whole columns and "$3:$7" for whole rows.</summary>
        Public ReadOnly Property Address As String
            Get
                Dim strFirst, strLast As String
                If g_intRow1 = 1 AndAlso g_intRow2 = Worksheet.g_cnsMaxRow Then
                    strFirst = "$" & FP_ColumnName(g_intColumn1)
                    strLast = "$" & FP_ColumnName(g_intColumn2)
                ElseIf g_intColumn1 = 1 AndAlso g_intColumn2 = Worksheet.g_cnsMaxColumn Then
                    strFirst = "$" & g_intRow1.ToString()
                    strLast = "$" & g_intRow2.ToString()
                Else
                    strFirst = "$" & FP_ColumnName(g_intColumn1) & "$" & g_intRow1.ToString()
                    strLast = "$" & FP_ColumnName(g_intColumn2) & "$" & g_intRow2.ToString()
                    If strFirst = strLast Then Return strFirst
                End If
                Return strFirst & ":" & strLast
            End Get
        End Property

        Private Shared Function FP_ColumnName(intColumn As Integer) As String
            Dim strName As String = String.Empty
            Do While intColumn > 0
                strName = ChrW(AscW("A"c) + (intColumn - 1) Mod 26) & strName
                intColumn = (intColumn - 1) \ 26
            Loop
            Return strName
        End Function
    End Class

    Public Class PageSetup
        Public Property RightHeader As String
        Public Property PrintArea As String
    End Class

End Namespace
