Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of every test: each starts from an empty table, cleared settings and its own folders for
''' books, macro books and exports.
''' </summary>
Public MustInherit Class ProgramTest
    Protected ReadOnly BookFolder As String = NewFolder()
    Protected ReadOnly MacroFolder As String = NewFolder()
    Protected ReadOnly ExportFolder As String = NewFolder()
    Protected Shared ReadOnly SavedTime As New DateTime(2026, 1, 2, 3, 4, 5)

    Protected Sub New()
        g_tblMakeExcelData = New g_typMakeExcelData() {}
        g_swNeedUpdate = False
        g_strInitMacroPathname = MacroFolder
        g_strExportPathname = ExportFolder
        With ProgramMy.MySettings.Default
            .UpdateRequired = False
            .MakeExcelData = String.Empty
            .InitMacroPathname = MacroFolder
            .ExportPathname = ExportFolder
            .FormLocation = New Point(100, 100)
            .DataList_Width = String.Empty
            .DataList_DisplayIndex = String.Empty
            .DataList_FormLocation = Point.Empty
            .DataList_FormSize = New Size(768, 457)
            .DataList_WindowState = 0
        End With
    End Sub

    Protected Shared Function NewFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "MakeExcelTool1Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>A file standing for a workbook; the Excel stand-in copies its bytes when it saves.</summary>
    Protected Shared Function NewBook(ByVal strFolder As String, ByVal strName As String) As String
        Dim strFullname As String = Path.Combine(strFolder, strName)
        File.WriteAllText(strFullname, "book " & strName)
        Return strFullname
    End Function

    Friend Shared Function Entry(ByVal strSrc As String, ByVal intType As Integer, ByVal strDst As String,
                                    Optional ByVal strInit As String = "", Optional ByVal intReference As Integer = 0,
                                    Optional ByVal strPassword As String = "", Optional ByVal strPassword2 As String = "",
                                    Optional ByVal blnReadOnly As Boolean = False) As g_typMakeExcelData
        Return New g_typMakeExcelData With {.SrcFilename = strSrc, .DstType = intType, .DstFilename = strDst, .InitFilename = strInit,
                                            .ReferenceStyle = intReference, .DstPassword = strPassword, .DstPassword2 = strPassword2,
                                            .DstReadOnly = blnReadOnly, .UpdateTime = SavedTime}
    End Function

    ''' <summary>Puts entries into the saved settings, one record a line as the program saves them.</summary>
    Friend Shared Sub SaveEntries(ByVal ParamArray aryEntry() As g_typMakeExcelData)
        ProgramMy.MySettings.Default.MakeExcelData = String.Join(vbNewLine, aryEntry.Select(
            Function(typData) Record(typData.SrcFilename, typData.DstType.ToString(), typData.DstFilename, typData.DstPassword,
                                     typData.InitFilename, typData.UpdateTime.ToString(), typData.DstPassword2,
                                     If(typData.DstReadOnly, "TRUE", ""), typData.ReferenceStyle.ToString())))
    End Sub

    ''' <summary>One saved record in the layout FP_GetExportRec writes.</summary>
    Protected Shared Function Record(ParamArray aryField() As String) As String
        Return String.Join(vbTab, aryField) & vbTab
    End Function

    ''' <summary>What the Excel stand-in printed while objAction ran.</summary>
    Protected Shared Function ExcelOutput(ByVal objAction As Action) As String()
        Dim objSaved As TextWriter = Console.Out
        Using objWriter As New StringWriter()
            Console.SetOut(objWriter)
            Try
                objAction()
            Finally
                Console.SetOut(objSaved)
            End Try
            Return objWriter.ToString().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(strLine) strLine.TrimEnd(ChrW(13))).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' A script for the main window. Form_Shown takes the process's first argument as a startup
    ''' path; under the test runner that is the test assembly, no workbook, so its warning is answered.
    ''' </summary>
    Friend Shared Function MainScript() As UiScript
        Dim objScript As New UiScript()
        Dim aryArgs() As String = Environment.GetCommandLineArgs()
        If aryArgs.Length > 1 AndAlso File.Exists(aryArgs(1)) Then objScript.Answer(DialogResult.OK)
        Return objScript
    End Function

    Friend Shared Sub RunMain(ByVal objScript As UiScript)
        objScript.Run(Sub() Application.Run(New frmMakeExcelTool1()))
    End Sub

    Friend Shared Sub ShowDialog(ByVal objScript As UiScript, ByVal objForm As Form)
        objScript.Run(Sub()
                          Using objForm
                              objForm.ShowDialog()
                          End Using
                      End Sub)
    End Sub

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On... method.</summary>
    Protected Shared Sub Raise(ByVal objControl As Control, ByVal strOnMethod As String, ByVal e As EventArgs)
        Dim objType As Type = objControl.GetType()
        Dim objMethod As MethodInfo = Nothing
        Do While objMethod Is Nothing
            objMethod = objType.GetMethod(strOnMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            objType = objType.BaseType
        Loop
        objMethod.Invoke(objControl, {e})
    End Sub

    Protected Shared Function FileDrop(ByVal ParamArray aryPath() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, aryPath), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
    End Function

    ''' <summary>Accepts a file dialog with the name the program put in it.</summary>
    Protected Shared Sub AcceptFileDialog(ByVal objDialog As Form)
        objDialog.Controls.OfType(Of Button).First(Function(objButton) objButton.Text = "Save" OrElse objButton.Text = "Open").PerformClick()
    End Sub
End Class
