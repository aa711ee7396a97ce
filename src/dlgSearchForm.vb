' A modal search dialog. The caller sets the column index, condition index and search text through
' the properties before showing it. Form_Shown loads them into the two combo boxes and the text
' box. OK validates the input, writes the choices back into the same fields and sets the return
' flag, which the caller reads after close. Button clicks pass through clsOmitDoubleClick2 before
' they act.
Imports MakeExcelTool1.modCommonModule1

Friend Class dlgSearchForm

    Private g_objOmitDoubleClick As clsOmitDoubleClick2
    Private g_blnEnabledODC As Boolean = False
    Private g_blnUseSearch As Boolean = False
    Private g_intSearchColInfo As Integer = -1
    ''' <summary>
    ''' The -1 defaults mean "no selection" for SelectedIndex, so a dialog shown without setting
    ''' them opens with empty combos, and FP_CheckForm rejects them.
    ''' </summary>
    Private g_intSearchMode As Integer = -1
    Private g_strSearchNaiyou As String = ""
    Private g_blnReturnValue As Boolean = False

    ''--- Form property of access ---'''''''''''''''''''''''''''''''''''''''''''''

    Friend Property prpUseSearch() As Boolean
        Get
            Return g_blnUseSearch
        End Get
        Set(ByVal value As Boolean)
            g_blnUseSearch = value
        End Set
    End Property

    Friend Property prpSearchColInfo() As Integer
        Get
            Return g_intSearchColInfo
        End Get
        Set(ByVal value As Integer)
            g_intSearchColInfo = value
        End Set
    End Property

    Friend Property prpSearchMode() As Integer
        Get
            Return g_intSearchMode
        End Get
        Set(ByVal value As Integer)
            g_intSearchMode = value
        End Set
    End Property

    Friend Property prpSearchNaiyou() As String
        Get
            Return g_strSearchNaiyou
        End Get
        Set(ByVal value As String)
            g_strSearchNaiyou = value
        End Set
    End Property

    Friend ReadOnly Property prpReturnValue() As Boolean
        Get
            Return g_blnReturnValue
        End Get
    End Property
    Public ReadOnly Property prpFormProgTitle() As String
        Get
            Return "Excelテンプレート・アドイン作成"
        End Get
    End Property
    ''--- Form function -------------------------------------------------''

    Friend Sub New()
        Call InitializeComponent()

        ' In the designer, the double-click helper and DPI sizing are skipped, so
        ' g_objOmitDoubleClick stays Nothing there.
        If Me.DesignMode Then
            'No Support
        Else
            g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, _
                          True, g_blnEnabledODC)
            Call GP_AdjustFormSizeByDpi(Me)
        End If
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
                               Handles Me.Shown
        ' Resetting on every showing means any close other than a valid OK reports False, even if
        ' an earlier showing succeeded.
        g_blnReturnValue = False
        '----------------------------------------------------------------
        Me.CBO_KOUMOKU.SelectedIndex = g_intSearchColInfo
        Me.CBO_JOKEN.SelectedIndex = g_intSearchMode
        ' The stored values are restored as the dialog's starting state, so a reopened dialog
        ' shows the last accepted search.
        Me.TXT_NAIYOU.Text = g_strSearchNaiyou

        '----------------------------------------------------------------
        g_objOmitDoubleClick.Shown = True
    End Sub

    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                        Handles BTN_CANCEL.Click
        If g_blnEnabledODC = True Then
            ' The dialog closes only when CheckDoubleClick returns False, and cancelling leaves
            ' the stored search values unchanged.
            If g_objOmitDoubleClick.CheckDoubleClick(True) = False Then Me.Close()
        End If
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                        Handles BTN_OK.Click
        Dim blnRes As Boolean

        If g_blnEnabledODC = True Then
            blnRes = g_objOmitDoubleClick.CheckDoubleClick(False)
            If blnRes = False Then
                ' The dialog moves focus to OK and processes pending window messages before the
                ' form values are read and validated.
                Call BTN_OK.Focus()
                Call Application.DoEvents()

                Call GP_OK_Click()
            End If
        End If

    End Sub

    Private Sub GP_OK_Click()
        '----------------------------------------------------------------
        Dim blnRes As Boolean
        blnRes = FP_CheckForm()
        If blnRes = False Then Exit Sub
        '----------------------------------------------------------------
        g_blnUseSearch = True
        ' Values are stored in the same index form that the properties and Form_Shown use, so a
        ' later showing reselects the same items. The text is trimmed, so "  abc " is kept as
        ' "abc".
        g_intSearchColInfo = Me.CBO_KOUMOKU.SelectedIndex
        g_intSearchMode = Me.CBO_JOKEN.SelectedIndex
        g_strSearchNaiyou = Me.TXT_NAIYOU.Text.Trim
        g_blnReturnValue = True
        Me.Close()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub


    Private Function FP_CheckForm() As Boolean
        '----------------------------------------------------------------
        Dim strMSG As String = String.Empty
        '----------------------------------------------------------------
        If Me.CBO_KOUMOKU.SelectedIndex < 0 Then
            Call GP_AppendMessage(strMSG, "「項目」が選択されていません。")
        End If
        If Me.CBO_JOKEN.SelectedIndex < 0 Then
            Call GP_AppendMessage(strMSG, "「条件」が選択されていません。")
        End If
        ' Content may be blank only when the item combo is at index 2. With index 0 and text "
        ' ", the trimmed length is 0, so the content message is added.
        If Me.CBO_KOUMOKU.SelectedIndex <> 2 AndAlso Me.TXT_NAIYOU.Text.Trim.Length = 0 Then
            Call GP_AppendMessage(strMSG, "「内容」が指定されていません。")
        End If
        ' Messages are collected first, so every missing field is reported in one box. On failure
        ' the dialog stays open and nothing is stored.
        If strMSG.Length <> 0 Then
            Call MessageBox2.DialogShow(Me, strMSG, "Excelテンプレート・アドイン作成", _
                               MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If
        Return True
    End Function

End Class
