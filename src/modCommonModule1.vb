''' <summary>
''' Helpers shared by the forms: collecting several error messages into one, and moving a progress
''' bar while the UI thread stays busy.
''' </summary>
Module modCommonModule1

    '■メッセージの追加(空でなければ改行を挟む)
    Friend Sub GP_AppendMessage(ByRef strMessage As String, ByVal strAdd As String)
        If strMessage.Length <> 0 Then
            strMessage &= vbNewLine
        End If
        strMessage &= strAdd
    End Sub

    '■プログレスバーの値設定(Minimum～Maximumに収めて即時に再描画)
    Friend Sub GP_SetProgressBarValue(ByVal objProgressBar As ProgressBar, ByVal intValue As Integer)
        With objProgressBar
            .Value = Math.Max(.Minimum, Math.Min(.Maximum, intValue))
            .Refresh()
        End With
    End Sub

End Module
