' Asks for confirmation before the owner form closes with unsaved edits. The constructor walks the
' form's controls, going into containers and skipping listed names, and attaches one handler that
' sets a dirty flag on any value change. Form_FormClosing then shows a Yes/No prompt while that
' flag is set and neither LockItem nor FatalError is on, and cancels the close on any answer but
' Yes. Callers clear the flag through NotUpdate and can replace the prompt text for one close
' through NotUpdateMSG_Tmp.
Option Explicit On

Option Strict Off

Friend Class clsCheckNotUpdate3

    Private g_objOwnerForm As Object = Nothing
    Private g_objOmitDoubleClick As clsOmitDoubleClick2
    Private g_cnsProgTitle As String = "未更新終了チェック"

    Private g_swNotUpdate As Boolean = False ' 更新(Visible)チェック
    Private g_swFatalError As Boolean = False   '破壊用
    Private g_swLockItem As Boolean = False
    Private g_strNotUpdateMSG As String = "「キャンセル」が選択されました。" & vbNewLine &
                                          "入力途中の内容は更新されませんが終了しますか？"
    Private g_strNotUpdateMSG_Tmp As String = ""

    '更新チェックを除外するコントロール名;TabPage名,GroupBox名,Panel名,TableLayoutPanel名・・・
    Private g_tblOmitControlNm As String() = Nothing

    ''' <summary>
    ''' objOwner is read late-bound for Text and must be a Form for the FormClosing cast. The name
    ''' list is cloned, so later changes to the caller's array have no effect. Only controls present
    ''' now are hooked, and any later change to them, from code as well as from the user, sets the
    ''' flag.
    ''' </summary>
    Friend Sub New(ByRef objOwner As Object,
                       ByRef objOmitDoubleClick As clsOmitDoubleClick2,
                       Optional ByVal tblOmitControlNm As String() = Nothing)
        g_objOwnerForm = objOwner

        g_cnsProgTitle = objOwner.Text
        g_objOmitDoubleClick = objOmitDoubleClick

        If tblOmitControlNm IsNot Nothing Then
            g_tblOmitControlNm = CType(tblOmitControlNm.Clone, String())
        Else
            g_tblOmitControlNm = New String() {}
        End If
        Call GP_ControlsAddHandler(objOwner)
        AddHandler CType(objOwner, Windows.Forms.Form).FormClosing,
                    AddressOf Form_FormClosing

        g_swFatalError = False

        g_swNotUpdate = False ' 更新(Visible)チェック

    End Sub

    ''' <summary>
    ''' The first matching Case wins. Listing a container's name skips its whole subtree: for
    ''' example, {"grpSearch"} leaves that group box and all its children unhooked. MaskedTextBox
    ''' and RichTextBox derive from TextBoxBase rather than TextBox, so they reach their own cases.
    ''' Control types not listed are neither hooked nor searched.
    ''' </summary>
    Private Sub GP_ControlsAddHandler(ByVal objContainer As Object)
        Dim objItem As Control

        For Each objItem In objContainer.Controls

            '除外コントロール名チェック
            If Array.IndexOf(g_tblOmitControlNm, objItem.Name) >= 0 Then Continue For

            Select Case True
                Case TypeOf objItem Is TextBox
                    AddHandler CType(objItem, TextBox).TextChanged,
                                AddressOf Controls_ValueChanged
                Case TypeOf objItem Is ComboBox
                    ' Both events are hooked so that typed text counts as well as list picks, and
                    ' a pick that fires both only sets the same flag twice.
                    With CType(objItem, ComboBox)
                        AddHandler .SelectedIndexChanged,
                                    AddressOf Controls_ValueChanged
                        AddHandler .TextChanged,
                                    AddressOf Controls_ValueChanged
                    End With
                Case TypeOf objItem Is CheckBox
                    AddHandler CType(objItem, CheckBox).CheckedChanged,
                                AddressOf Controls_ValueChanged
                Case TypeOf objItem Is RadioButton
                    AddHandler CType(objItem, RadioButton).CheckedChanged,
                                AddressOf Controls_ValueChanged
                Case TypeOf objItem Is DataGridView
                    AddHandler CType(objItem, DataGridView).CellValueChanged,
                                AddressOf Controls_ValueChanged
                Case TypeOf objItem Is MaskedTextBox
                    AddHandler CType(objItem, MaskedTextBox).TextChanged,
                            AddressOf Controls_ValueChanged
                Case TypeOf objItem Is RichTextBox
                    AddHandler CType(objItem, RichTextBox).TextChanged,
                                AddressOf Controls_ValueChanged
                Case TypeOf objItem Is ListBox
                    AddHandler CType(objItem, ListBox).SelectedIndexChanged,
                                AddressOf Controls_ValueChanged
                Case TypeOf objItem Is NumericUpDown
                    AddHandler CType(objItem, NumericUpDown).ValueChanged,
                                AddressOf Controls_ValueChanged
                Case TypeOf objItem Is DateTimePicker
                    AddHandler CType(objItem, DateTimePicker).ValueChanged,
                                AddressOf Controls_ValueChanged

                Case TypeOf objItem Is TabControl,
                     TypeOf objItem Is TabPage,
                     TypeOf objItem Is GroupBox,
                     TypeOf objItem Is Panel,
                     TypeOf objItem Is TableLayoutPanel,
                     TypeOf objItem Is FlowLayoutPanel,
                     TypeOf objItem Is SplitContainer,
                     TypeOf objItem Is UserControl
                    Call GP_ControlsAddHandler(objItem)

            End Select
        Next
    End Sub

    Friend Sub Controls_ValueChanged(sender As Object, e As EventArgs)
        If g_swNotUpdate = False Then
            g_swNotUpdate = True
        End If
    End Sub

    Friend Sub Form_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs)
        ' Setting Cancel to False first overrides a cancel set by any FormClosing handler that ran
        ' earlier.
        e.Cancel = False
        If g_swNotUpdate = True AndAlso
           g_swLockItem = False AndAlso
           g_swFatalError = False Then ' 更新(Visible)チェック

            Dim strMSG As String = g_strNotUpdateMSG
            ' The one-shot text is cleared as soon as it is used. After NotUpdateMSG_Tmp = X and a
            ' No answer, the next close attempt shows the default message again.
            If g_strNotUpdateMSG_Tmp.Length <> 0 Then
                strMSG = g_strNotUpdateMSG_Tmp
                g_strNotUpdateMSG_Tmp = String.Empty
            End If

            If MessageBox2.DialogShow(g_objOwnerForm,
                                      strMSG,
                                      g_cnsProgTitle,
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Information,
                                      MessageBoxDefaultButton.Button1) _
                                        <> Windows.Forms.DialogResult.Yes Then
                ' clsOmitDoubleClick2 sets its Closing flag on FormClosing, and its
                ' CheckDoubleClick returns True while that flag is on. Resetting the flag lets the
                ' form behave as open again after the close is refused.
                g_objOmitDoubleClick.Closing = False
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Cleared here as well, so a temporary text never lasts beyond one closing attempt.
        g_strNotUpdateMSG_Tmp = String.Empty
    End Sub

#Region " Property "

    Friend Property NotUpdate() As Boolean
        Get
            Return g_swNotUpdate
        End Get
        Set(value As Boolean)
            g_swNotUpdate = value
        End Set
    End Property

    Friend Property FatalError() As Boolean
        Get
            Return g_swFatalError
        End Get
        Set(value As Boolean)
            g_swFatalError = value
        End Set
    End Property

    ''' <summary>
    ''' True, like FatalError, suppresses the closing prompt until it is set back to False.
    ''' </summary>
    Friend WriteOnly Property LockItem() As Boolean
        Set(value As Boolean)
            g_swLockItem = value
        End Set
    End Property

    Friend WriteOnly Property NotUpdateMSG() As String
        Set(value As String)
            g_strNotUpdateMSG = value
        End Set
    End Property

    Friend WriteOnly Property NotUpdateMSG_Tmp() As String
        Set(value As String)
            g_strNotUpdateMSG_Tmp = value
        End Set
    End Property
#End Region

End Class
