''' <summary>
''' The program's message box: the title, the message (the dialog is sized to it), a standard icon
''' and the buttons of a MessageBoxButtons value with their usual captions and results. The default
''' button has the focus; Esc or the close box give the Cancel button's result where there is one.
''' prpReturnValue is the result of the button pressed.
''' </summary>
Friend Class dlgMessageBox2R

    ''' <summary>
    ''' Space under the message block, under the buttons and to the right of the widest part; the
    ''' left side keeps its designed position.
    ''' </summary>
    Private Const g_cnsMargin As Integer = 12               ' 余白
    Private Const g_cnsButtonGap As Integer = 6             ' ボタン間隔
    Private Const g_cnsButtonMinWidth As Integer = 88       ' ボタン最小幅
    Private Const g_cnsTextMaxWidth As Integer = 600        ' 文字の最大幅(超える行は折り返す)
    ''' <summary>
    ''' Set through prpInterval before the dialog is shown; Form_Shown starts TMR_CLOSE only for
    ''' values above zero, so negative values act like zero.
    ''' </summary>
    Private g_intInterval As Integer = 0                    ' 自動で閉じるまでのミリ秒(0=閉じない)

    '■表示内容の設定
    Friend Sub SetMessageBox(ByVal strMessage As String, ByVal strTitle As String, ByVal intButtons As MessageBoxButtons,
                             ByVal intIcon As MessageBoxIcon, ByVal intDefault As MessageBoxDefaultButton)
        ' With no captions, every button gets its FP_GetButtonText caption. The extra message is
        ' passed as String.Empty rather than Nothing because GP_SetMessageBox reads its Length.
        GP_SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault, Nothing, String.Empty)
    End Sub

    '■表示内容の設定(ボタンのキャプション指定・追加メッセージ付き)
    Protected Sub GP_SetMessageBox(ByVal strMessage As String, ByVal strTitle As String, ByVal intButtons As MessageBoxButtons,
                                   ByVal intIcon As MessageBoxIcon, ByVal intDefault As MessageBoxDefaultButton,
                                   ByVal tblButtonText() As String, ByVal strAddMessage As String)
        ' The buttons are used left to right, as many as tblResult has entries; the rest are
        ' hidden further down.
        Dim tblButton() As Button = {BTN_1, BTN_2, BTN_3}
        Dim tblResult() As DialogResult
        Select Case intButtons
            Case MessageBoxButtons.OKCancel
                tblResult = {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore
                tblResult = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            Case MessageBoxButtons.YesNoCancel
                tblResult = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo
                tblResult = {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.RetryCancel
                tblResult = {DialogResult.Retry, DialogResult.Cancel}
            ' OK, and any value not listed above, give a single OK button.
            Case Else
                tblResult = {DialogResult.OK}
        End Select

        Me.Text = strTitle

        ' アイコン(なしならメッセージを左に詰める)。Visibleは表示前には常にFalseを返すので使わない
        Dim blnIcon As Boolean = True
        Select Case intIcon
            Case MessageBoxIcon.Hand
                PIC_ICON.Image = SystemIcons.Hand.ToBitmap()
            Case MessageBoxIcon.Question
                PIC_ICON.Image = SystemIcons.Question.ToBitmap()
            Case MessageBoxIcon.Exclamation
                PIC_ICON.Image = SystemIcons.Exclamation.ToBitmap()
            Case MessageBoxIcon.Asterisk
                PIC_ICON.Image = SystemIcons.Asterisk.ToBitmap()
            Case Else
                blnIcon = False
                PIC_ICON.Visible = False
        End Select
        ' With an icon, the message panel keeps its designed left edge; without one, it moves to
        ' the icon's left edge and takes its place.
        Dim intLeft As Integer = If(blnIcon, PNL_MESSAGE.Left, PIC_ICON.Left)

        ' メッセージ(画面に収まらない高さはスクロール)
        GP_SetLabelText(LBL_MESSAGE, strMessage)
        ' The message may take up to two thirds of the primary screen's working height, e.g. 693
        ' px of a 1040 px area. A taller label gets a panel of that height, widened by one
        ' vertical scroll bar width so the bar does not sit on the text.
        Dim intMaxHeight As Integer = Screen.PrimaryScreen.WorkingArea.Height * 2 \ 3
        If LBL_MESSAGE.Height > intMaxHeight Then
            PNL_MESSAGE.SetBounds(intLeft, PNL_MESSAGE.Top, LBL_MESSAGE.Width + SystemInformation.VerticalScrollBarWidth, intMaxHeight)
        Else
            PNL_MESSAGE.SetBounds(intLeft, PNL_MESSAGE.Top, LBL_MESSAGE.Width, LBL_MESSAGE.Height)
        End If
        ' The buttons go under whichever ends lower, the icon or the message; a hidden icon does
        ' not count.
        Dim intBottom As Integer = Math.Max(If(blnIcon, PIC_ICON.Bottom, 0), PNL_MESSAGE.Bottom)
        Dim intRight As Integer = PNL_MESSAGE.Right

        ' 追加メッセージ
        If strAddMessage.Length <> 0 Then
            GP_SetLabelText(LBL_ADD_MESSAGE, strAddMessage)
            LBL_ADD_MESSAGE.Location = New Point(intLeft, intBottom + g_cnsMargin)
            LBL_ADD_MESSAGE.Visible = True
            intBottom = LBL_ADD_MESSAGE.Bottom
            intRight = Math.Max(intRight, LBL_ADD_MESSAGE.Right)
        End If

        ' ボタン(キャプション・結果・幅)
        Dim intButtonsWidth As Integer = -g_cnsButtonGap
        For intIx As Integer = 0 To tblButton.GetUpperBound(0)
            With tblButton(intIx)
                ' Visible is set for every button, so when the form is set again with fewer
                ' buttons, the ones no longer needed are hidden.
                .Visible = intIx <= tblResult.GetUpperBound(0)
                If intIx <= tblResult.GetUpperBound(0) Then
                    .DialogResult = tblResult(intIx)
                    ' Caller captions are taken by position; a shorter or missing array leaves the
                    ' later buttons with their standard captions.
                    If tblButtonText IsNot Nothing AndAlso intIx <= tblButtonText.GetUpperBound(0) Then
                        .Text = tblButtonText(intIx)
                    Else
                        .Text = FP_GetButtonText(tblResult(intIx))
                    End If
                    ' The caption width plus 24 px of padding, never under 88 px.
                    .Width = Math.Max(g_cnsButtonMinWidth, TextRenderer.MeasureText(.Text, .Font).Width + 24)
                    intButtonsWidth += .Width + g_cnsButtonGap
                End If
            End With
        Next

        ' 大きさとボタン位置(右寄せ)
        Me.ClientSize = New Size(Math.Max(intRight, intButtonsWidth) + g_cnsMargin,
                                 intBottom + g_cnsMargin + BTN_1.Height + g_cnsMargin)
        ' The buttons are right-aligned: the first starts the total button width plus the margin
        ' from the right edge, also when the message is wider than the row of buttons.
        Dim intX As Integer = Me.ClientSize.Width - g_cnsMargin - intButtonsWidth
        For intIx As Integer = 0 To tblResult.GetUpperBound(0)
            tblButton(intIx).Location = New Point(intX, intBottom + g_cnsMargin)
            intX += tblButton(intIx).Width + g_cnsButtonGap
        Next

        ' 既定のボタンとキャンセル(Esc・閉じるボタン)
        Me.AcceptButton = tblButton(Math.Min(CInt(intDefault) \ CInt(MessageBoxDefaultButton.Button2), tblResult.GetUpperBound(0)))
        ' The line above turns MessageBoxDefaultButton into a button index by dividing by Button2
        ' (256): Button1 gives 0, Button2 1, Button3 2. The index is cut to the last button, so
        ' Button3 with YesNo picks No. That button also takes the focus.
        Me.ActiveControl = CType(Me.AcceptButton, Button)
        ' Esc goes to the button whose result is Cancel. A box with one button lets Esc press that
        ' button. YesNo and AbortRetryIgnore get no cancel button.
        If Array.IndexOf(tblResult, DialogResult.Cancel) >= 0 Then
            Me.CancelButton = tblButton(Array.IndexOf(tblResult, DialogResult.Cancel))
        ElseIf tblResult.Length = 1 Then
            Me.CancelButton = BTN_1
        End If
        ' Without a cancel button the close box is removed, so the dialog cannot close with a
        ' Cancel that no button offers.
        Me.ControlBox = Me.CancelButton IsNot Nothing
    End Sub

    '■ラベルに文字を設定し、折り返した文字の大きさにする
    Private Shared Sub GP_SetLabelText(ByVal objLabel As Label, ByVal strText As String)
        objLabel.Text = strText
        ' The text wraps at 600 px with unlimited height, and the label is made 4 px larger each
        ' way than the measured text.
        objLabel.Size = TextRenderer.MeasureText(strText, objLabel.Font, New Size(g_cnsTextMaxWidth, Integer.MaxValue), TextFormatFlags.WordBreak) + New Size(4, 4)
    End Sub

    '■標準のボタンキャプション
    Private Shared Function FP_GetButtonText(ByVal intResult As DialogResult) As String
        Select Case intResult
            Case DialogResult.Cancel
                Return "キャンセル"
            Case DialogResult.Abort
                Return "中止(&A)"
            Case DialogResult.Retry
                Return "再試行(&R)"
            Case DialogResult.Ignore
                Return "無視(&I)"
            Case DialogResult.Yes
                Return "はい(&Y)"
            Case DialogResult.No
                Return "いいえ(&N)"
            Case Else
                Return "OK"
        End Select
    End Function

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Focus is set again once the form is on screen, and the auto-close timer starts counting
        ' only from then.
        CType(Me.AcceptButton, Button).Focus()
        If g_intInterval > 0 Then
            TMR_CLOSE.Interval = g_intInterval
            TMR_CLOSE.Start()
        End If
    End Sub

    '■時間経過で既定のボタンの結果で閉じる
    Private Sub TMR_CLOSE_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TMR_CLOSE.Tick
        ' The timer is stopped first so it fires only once; setting DialogResult closes the modal
        ' dialog with the default button's result, as if that button were pressed.
        TMR_CLOSE.Stop()
        Me.DialogResult = CType(Me.AcceptButton, Button).DialogResult
    End Sub

    '■自動で閉じるまでのミリ秒(0以下は閉じない)
    Friend WriteOnly Property prpInterval() As Integer
        Set(ByVal value As Integer)
            g_intInterval = value
        End Set
    End Property

    '■押されたボタンの結果(Esc・閉じるボタンはキャンセルボタンの結果)
    Friend ReadOnly Property prpReturnValue() As DialogResult
        Get
            ' The close box leaves Cancel, which is turned into the cancel button's own result,
            ' e.g. OK for a box whose only button is OK. Without a cancel button, Cancel is
            ' returned as it is.
            If Me.DialogResult = DialogResult.Cancel AndAlso Me.CancelButton IsNot Nothing Then
                Return CType(Me.CancelButton, Button).DialogResult
            End If
            Return Me.DialogResult
        End Get
    End Property

End Class
