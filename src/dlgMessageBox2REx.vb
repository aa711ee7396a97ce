''' <summary>
''' dlgMessageBox2R with the buttons captioned by the caller, in order, and a guide text shown under
''' the message. The results stay those of the MessageBoxButtons value.
''' </summary>
Friend Class dlgMessageBox2REx
    Inherits dlgMessageBox2R

    '■表示内容の設定
    Friend Overloads Sub SetMessageBox(ByVal strMessage As String, ByVal strTitle As String, ByVal intButtons As MessageBoxButtons,
                                       ByVal intIcon As MessageBoxIcon, ByVal intDefault As MessageBoxDefaultButton,
                                       ByVal tblButtonText() As String, ByVal strAddMessage As String)
        GP_SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault, tblButtonText, strAddMessage)
    End Sub

End Class
