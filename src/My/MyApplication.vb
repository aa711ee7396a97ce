' Forwards application-level events to the main form stored through TargetForm, which must be set
' before either handler runs. A later launch hands each existing file path on its command line to
' that form. An unhandled exception is logged with a timestamp, shown with the form's title, and
' then ends the process.
Namespace My
Partial Friend Class MyApplication
    Private g_objTargetForm As frmMakeExcelTool1 = Nothing

    Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
        For Each strArgument As String In e.CommandLine
            If System.IO.File.Exists(strArgument) Then
                ' When several arguments are existing files, each is assigned in turn, so the last
                ' one stays set on the form.
                g_objTargetForm.prpBookFullname = strArgument
            End If
        Next
    End Sub

    Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' The Finally block ends the process even if logging or the dialog throws, so no code runs
        ' after an unhandled exception.
        Try
            My.Application.Log.WriteException(e.Exception, TraceEventType.Error, "Application Shut Down At " & Now.ToString())
            Dim strSource As String
            Dim strMessage As String
            Dim strTitle As String
            strSource = e.Exception.Source
            strMessage = e.Exception.Message
            strTitle = g_objTargetForm.Text
            MessageBox2.DialogShow(g_objTargetForm, "システムエラー(例外)が発生しました。" & vbCrLf & strMessage & vbCrLf & strSource & vbCrLf & strTitle, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
        Finally
            End
        End Try
    End Sub

    Friend WriteOnly Property TargetForm() As frmMakeExcelTool1
        Set(ByVal value As frmMakeExcelTool1)
            g_objTargetForm = value
        End Set
    End Property


End Class
End Namespace
