''' <summary>
''' Holds shared constants for driving Excel through COM automation: Excel's ProgID, the button
''' captions and guide text for choosing between a new Excel and one already running, and numeric
''' copies of values from Excel's object-model enumerations. Every member is Friend and either Const
''' or ReadOnly, so the module keeps no changing state and needs no setup before use. The
''' enumeration copies are typed Short and carry the same numbers Excel defines, so callers can pass
''' them wherever Excel expects that enumeration member.
''' </summary>
Module modAboutExcel4
    '=========================================================================================================
    'モジュール定数
    '=========================================================================================================

    Friend Const g_cnsExcelApplication As String = "Excel.Application"

    '=========================================================================================================
    'モジュールのテーブル
    '=========================================================================================================
    Friend ReadOnly g_tblExcelButtonText() As String = {"新規にExcelを起動して出力", "開いているExcelに出力", "キャンセル"}
    ''' <summary>
    ''' Guide text for the three captions in the table above (start a new Excel, write to an open
    ''' Excel, cancel). It says that choosing the open Excel still starts a new one when none is
    ''' running, that a new instance is the default to pick, and that Excel must not be touched
    ''' while output runs.
    ''' </summary>
    Friend ReadOnly g_cnsExcelMessageGuide As String = "新規にExcelを起動して出力するか、開いている(実行中)Excelに出力するかの指定です。" & vbCrLf & "｢開いているExcelに出力｣を選択してもExcelが起動していない場合は新規に起動して出力されます。" & vbCrLf & "※特に指定がない場合は｢新規にExcelを起動して出力｣を選択して下さい。" & vbCrLf & "※出力処理中はExcelを操作しないで下さい。"

    '=========================================================================================================
    'Microsoft Excel Enumerations Value Version 4 Ver4.1.1
    '=========================================================================================================


    '---------------------------------------------------------------------------------------------------------
    'XlApplicationCalculation
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlApplicationCalculation
    Friend Const xlCalculationAutomatic As Short = -4105
    ''' <summary>
    ''' Manual calculation stops Excel from recalculating after every cell write; setting
    ''' xlCalculationAutomatic again resumes recalculation.
    ''' </summary>
    Friend Const xlCalculationManual As Short = -4135

    '---------------------------------------------------------------------------------------------------------
    'XlSheetVisibility
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlSheetVisibility
    Friend Const xlSheetVisible As Short = -1
    ''' <summary>
    ''' Visible is -1 and hidden is 0, the numeric forms of True and False, so these agree with
    ''' Boolean values given to a sheet's Visible property.
    ''' </summary>
    Friend Const xlSheetHidden As Short = 0
    ''' <summary>
    ''' A very hidden sheet does not appear in Excel's Unhide dialog and can be shown again only by
    ''' setting Visible through code, whereas a plain hidden sheet can be unhidden by the user.
    ''' </summary>
    Friend Const xlSheetVeryHidden As Short = 2

    '---------------------------------------------------------------------------------------------------------
    'XlPasteType
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlPasteType
    Friend Const xlPasteValues As Short = -4163

    '---------------------------------------------------------------------------------------------------------
    '　XlHAlign
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlHAlign
    Friend Const xlHAlignCenter As Short = -4108

    '---------------------------------------------------------------------------------------------------------
    '　XlPattern
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlPattern
    Friend Const xlSolid As Short = 1

    '---------------------------------------------------------------------------------------------------------
    'XlBorderWeight
    '---------------------------------------------------------------------------------------------------------
    Friend Const xlInsideVertical As Short = 11
    ''' <summary>
    ''' Values 11 and 12 select the lines between cells inside a multi-cell range, while the edge
    ''' values 7 to 10 below select its outline; both sets are Borders index values.
    ''' </summary>
    Friend Const xlInsideHorizontal As Short = 12
    'enum Excel.XlLineStyle
    Friend Const xlContinuous As Short = 1

    'enum Excel.XlBorderWeight
    Friend Const xlHairline As Short = 1
    Friend Const xlThin As Short = 2
    ''' <summary>
    ''' The weight values do not rise with thickness: hairline is 1, thin 2 and thick 4, but medium
    ''' is -4138.
    ''' </summary>
    Friend Const xlMedium As Short = -4138
    Friend Const xlThick As Short = 4
    Friend Const xlDouble As Short = -4119

    '---------------------------------------------------------------------------------------------------------
    'XlBordersIndex
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlBordersIndex
    Friend Const xlEdgeLeft As Short = 7
    ''' <summary>
    ''' Edge indices run left 7, top 8, bottom 9, right 10, which is not the order they are declared
    ''' in.
    ''' </summary>
    Friend Const xlEdgeRight As Short = 10
    Friend Const xlEdgeTop As Short = 8
    Friend Const xlEdgeBottom As Short = 9

    '---------------------------------------------------------------------------------------------------------
    '　XlConstants
    '---------------------------------------------------------------------------------------------------------
    Friend Const xlCenter As Short = -4108

    '---------------------------------------------------------------------------------------------------------
    'XlHAlign
    '　Specifies the horizontal alignment for the specified object.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlHAlign
    Friend Const xlRight As Short = -4152
    ''' <summary>
    ''' xlLeft and xlRight carry the same numbers as Excel's left and right horizontal alignments,
    ''' just as xlCenter equals xlHAlignCenter at -4108, so either name sets HorizontalAlignment the
    ''' same way.
    ''' </summary>
    Friend Const xlLeft As Short = -4131

    '---------------------------------------------------------------------------------------------------------
    'XlVAlign
    '　Specifies the vertical alignment for the specified object.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlVAlign
    Friend Const xlTop As Short = -4160
    ''' <summary>
    ''' For VerticalAlignment, xlCenter (-4108) also serves as vertical centring alongside these top
    ''' and bottom values.
    ''' </summary>
    Friend Const xlBottom As Short = -4107

    '---------------------------------------------------------------------------------------------------------
    'XlCellType
    '　Specifies the type of cells for Range.SpecialCells.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlCellType
    Friend Const xlCellTypeLastCell As Short = 11
    ''' <summary>
    ''' With SpecialCells, xlCellTypeLastCell (11) returns the bottom-right cell of the used area,
    ''' which can lie beyond the data after contents are cleared; xlCellTypeFormulas returns only
    ''' cells holding formulas.
    ''' </summary>
    Friend Const xlCellTypeFormulas As Short = -4123
    ''' <summary>
    ''' SpecialCells raises an error rather than returning Nothing when no cell of the requested
    ''' type exists in the range.
    ''' </summary>
    Friend Const xlCellTypeVisible As Short = 12


    '---------------------------------------------------------------------------------------------------------
    'XlDirection
    '　Specifies a direction.
    '---------------------------------------------------------------------------------------------------------
    Friend Const xlUp As Short = -4162
    ''' <summary>
    ''' These are Range.End directions, which move like Ctrl plus an arrow key; for example, xlUp
    ''' from the bottom row of a column reaches its last non-empty cell.
    ''' </summary>
    Friend Const xlDown As Short = -4121
    Friend Const xlToLeft As Short = -4159
    Friend Const xlToRight As Short = -4161

    '---------------------------------------------------------------------------------------------------------
    'XlWindowState
    '　Specifies the window state.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlWindowState
    Friend Const xlMaximized As Short = -4137
    Friend Const xlMinimized As Short = -4140
    Friend Const xlNormal As Short = -4143

    '---------------------------------------------------------------------------------------------------------
    'XlSortOrder
    '　Specifies the sort order to use when sorting data on a range of cells.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlSortOrder
    Friend Const xlAscending As Short = 1
    Friend Const xlDescending As Short = 2

    '---------------------------------------------------------------------------------------------------------
    'XlYesNoGuess
    '　Specifies how Microsoft Office Excel will decide whether the first data range
    '　contains headers during a sort operation.
    '---------------------------------------------------------------------------------------------------------
    Friend Const xlYes As Short = 1
    ''' <summary>
    ''' As the Header argument of a sort, xlYes keeps the first row out of the sort as a header, and
    ''' xlNo sorts that row with the data.
    ''' </summary>
    Friend Const xlNo As Short = 2

    '---------------------------------------------------------------------------------------------------------
    'XlSortOrientation
    '　Specifies the sort orientation.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlSortOrientation
    Friend Const xlTopToBottom As Short = 1

    '---------------------------------------------------------------------------------------------------------
    'XlSortMethod
    '　Specifies the Japanese sort method.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlSortMethod
    Friend Const xlCodePage As Short = 2

    ''' <summary>
    ''' This is a sort data option rather than a sort method: text that reads as a number sorts by
    ''' its numeric value, so the text 10 comes after 9 instead of after 1.
    ''' </summary>
    Friend Const xlSortTextAsNumbers As Short = 1

    '---------------------------------------------------------------------------------------------------------
    'XlPageOrientation
    '　Specifies the page orientation.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlPageOrientation
    Friend Const xlAutomatic As Short = -4105
    ''' <summary>
    ''' xlAutomatic above shares -4105 with xlCalculationAutomatic, so either name yields the same
    ''' number.
    ''' </summary>
    Friend Const xlPortrait As Short = 1
    Friend Const xlLandscape As Short = 2

    '---------------------------------------------------------------------------------------------------------
    'XlFormatConditionType
    '　Determines the format condition type.
    '---------------------------------------------------------------------------------------------------------
    Friend Const xlExpression As Short = 2

    '---------------------------------------------------------------------------------------------------------
    'XlReferenceStyle
    '　Specifies the type of reference to cells.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlReferenceStyle
    Friend Const xlA1 As Short = 1
    ''' <summary>
    ''' Reference style controls how formulas are written and displayed: A1 names columns by letter,
    ''' while R1C1 gives both row and column by number.
    ''' </summary>
    Friend Const xlR1C1 As Short = -4150

    '---------------------------------------------------------------------------------------------------------
    'XlPaperSize
    '　Specifies the size of paper to use for printing.
    '---------------------------------------------------------------------------------------------------------
    Friend Const xlPaperA4 As Short = 9

    '---------------------------------------------------------------------------------------------------------
    'XlFileFormat
    '　Specifies the workbook file format.
    '---------------------------------------------------------------------------------------------------------
    'enum Excel.XlFileFormat
    Friend Const xlExcel8 As Short = 56
    ''' <summary>
    ''' Each file format code matches one extension: 56 is .xls, 17 .xlt, 51 .xlsx, 52 .xlsm, 54
    ''' .xltx, 53 .xltm, 18 .xla and 55 .xlam.
    ''' </summary>
    Friend Const xlTemplate8 As Short = 17
    Friend Const xlOpenXMLWorkbook As Short = 51
    Friend Const xlOpenXMLWorkbookMacroEnabled As Short = 52
    Friend Const xlOpenXMLTemplate As Short = 54
    Friend Const xlOpenXMLTemplateMacroEnabled As Short = 53
    Friend Const xlAddIn8 As Short = 18
    Friend Const xlOpenXMLAddIn As Short = 55
    ''' <summary>
    ''' xlExcel12 (50) is the binary .xlsb format; the plain .xlsx format is xlOpenXMLWorkbook (51).
    ''' </summary>
    Friend Const xlExcel12 As Short = 50

    '-----------------------------------------------------------------
    'Mixed Property
    '-----------------------------------------------------------------

    Friend Const g_cnsCellStringLengthMax As Integer = 911

    '===============================================================================
    'Module End
    '===============================================================================
End Module
