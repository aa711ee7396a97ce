' Shows message boxes through custom dialog forms while keeping a MessageBox-style call signature.
' Each method creates a fresh dialog, passes it the content through SetMessageBox, and checks the
' owner with FP_CanUseOwnerForm. It then centres the dialog on that owner or on the screen, shows
' it modally, pumps pending messages and returns the dialog's prpReturnValue. An owner can be
' given on each call or stored once at construction in g_objOwnerForm. If anything throws, the
' code falls back to a plain MessageBox.Show with the same text, title, buttons, icon and default
' button.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms

Public Class clsMessageBox2REx
    '
    ' 概要: オーナーフォームを設定せずにインスタンス化する
    '
    Public Sub New()
        ' With no stored owner, the DialogShow overload that takes no owner always centres on the
        ' screen, because FP_CanUseOwnerForm rejects Nothing.
        g_objOwnerForm = Nothing
    End Sub
    '
    ' 概要: オーナーフォームを設定してインスタンス化する
    '
    Public Sub New(ByRef objOwner As Form)
        ' Only the reference is kept. The owner is tested again on every call, so a form that has
        ' since been hidden, minimised or disposed leads to screen centring rather than an error.
        g_objOwnerForm = objOwner
    End Sub
    '
    ' 概要: 指定したオーナーフォームに中央表示し、DialogResult を返却
    '
    ' 備考: オーナーフォームが使用できない場合には、画面中央に表示される
    '
    Public Overloads Function DialogShow(ByRef objOwner As Form, _
        ByVal strMessage As String, _
        Optional ByVal strTitle As String = "", _
        Optional ByVal intButtons As MessageBoxButtons = MessageBoxButtons.OK, _
        Optional ByVal intIcon As MessageBoxIcon = MessageBoxIcon.None, _
        Optional ByVal intDefault As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        '****************************************************************************************
        '
        ' MsgBox Dialog 表示
        '
        '****************************************************************************************
        Try
            '
            ' ダイアログ option Dialog を生成する
            '
            Using objDlg As New dlgMessageBox2R
                ' The Return inside this With block reads prpReturnValue before End Using disposes
                ' the dialog, so the result survives disposal.
                With objDlg
                    '
                    ' ダイアログにコンテンツを設定する
                    '
                    Call .SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault)
                    '
                    ' ダイアログ表示
                    '
                    If FP_CanUseOwnerForm(objOwner) Then
                        ' StartPosition must be set before ShowDialog. CenterParent centres on the
                        ' form passed to ShowDialog on the next line.
                        .StartPosition = FormStartPosition.CenterParent
                        ' ShowDialog blocks until the dialog closes. Its own DialogResult is
                        ' discarded, and the answer is taken from prpReturnValue instead.
                        .ShowDialog(objOwner)
                        ' Repaints the owner right away so the area the dialog covered does not
                        ' stay stale.
                        objOwner.Refresh()
                    Else
                        ' This branch is reached for a Nothing, disposed, hidden or minimised
                        ' owner, where centring on a parent would be meaningless.
                        .StartPosition = FormStartPosition.CenterScreen
                        ' Shown without an owner, the dialog is not tied to any particular form.
                        .ShowDialog()
                    End If
                    '
                    ' 画面更新
                    '
                    Application.DoEvents()

                    '
                    ' ダイアログの戻り値を帰す
                    '
                    Return .prpReturnValue
                End With
            End Using ' objDlg
        Catch ex As Exception
            '
            ' 例外が発生した場合には
            ' オーナーフォームなしの MsgBox 関数を起動する
            '
            Return MessageBox.Show(strMessage, strTitle, intButtons, intIcon, intDefault)
        End Try
    End Function
    '
    ' 概要: インスタンス化時に設定したオーナーフォームに中央表示し、DialogResult を返却
    '
    ' 備考: オーナーフォームが使用できない場合には、画面中央に表示される
    '
    Public Overloads Function DialogShow(ByVal strMessage As String, _
        Optional ByVal strTitle As String = "", _
        Optional ByVal intButtons As MessageBoxButtons = MessageBoxButtons.OK, _
        Optional ByVal intIcon As MessageBoxIcon = MessageBoxIcon.None, _
        Optional ByVal intDefault As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        '****************************************************************************************
        '
        ' MsgBox Dialog 表示
        '
        '****************************************************************************************
        Try
            '
            ' ダイアログ option Dialog を生成する
            '
            Using objDlg As New dlgMessageBox2R
                ' Same sequence as the overload that takes an owner, but the owner comes from the
                ' constructor.
                With objDlg
                    '
                    ' ダイアログにコンテンツを設定する
                    '
                    Call .SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault)
                    '
                    ' ダイアログ表示
                    '
                    If FP_CanUseOwnerForm(g_objOwnerForm) Then
                        ' The field is read three times in this branch, so it must not change
                        ' between the check and these calls.
                        .StartPosition = FormStartPosition.CenterParent
                        .ShowDialog(g_objOwnerForm)
                        ' Repaints the stored owner after the dialog closes.
                        g_objOwnerForm.Refresh()
                    Else
                        ' Also reached whenever the parameterless constructor was used.
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End If
                    '
                    ' 画面更新
                    '
                    Application.DoEvents()

                    '
                    ' ダイアログの戻り値を帰す
                    '
                    Return .prpReturnValue
                End With
            End Using  ' objDlg 
        Catch ex As Exception
            '
            ' 例外が発生した場合には
            ' オーナーフォームなしの MsgBox 関数を起動する
            '
            Return MessageBox.Show(strMessage, strTitle, intButtons, intIcon, intDefault)
        End Try

    End Function
    '========================================================================================
    ' 関  数: DialogShowEx
    '
    ' 返  値: DialogResult
    '
    ' 機  能: MsgBox 機能を拡張
    '         ボタンのキャプションと追加メッセージを指定して表示する
    '
    ' 引  数: ByRef    objOwner      : オーナーフォーム
    '         ByVal    strMessage    : 表示メッセージ
    '         ByVal    strAddMessage : 追加表示メッセージ
    '         ByVal    tblButtonText : ボタンのキャプション
    '         ByVal    strTitle      : MsgBox タイトル
    '         ByVal    intButtons    : MsgBox ボタン定数
    '         ByVal    intIcon       : MsgBox アイコン定数
    '         ByVal    intDefault    : MsgBox デフォルトボタン定数
    '========================================================================================
    Public Overloads Function DialogShowEx(ByRef objOwner As Form, _
        ByVal strMessage As String, _
        ByVal strAddMessage As String, _
        ByVal tblButtonText() As String, _
        ByVal strTitle As String, _
        ByVal intButtons As MessageBoxButtons, _
        Optional ByVal intIcon As MessageBoxIcon = MessageBoxIcon.None, _
        Optional ByVal intDefault As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        ' Any exception in the block, from creating the dialog through the final Refresh, leads to
        ' the fallback below. That fallback drops tblButtonText and strAddMessage, so standard
        ' button captions and only the main message appear.
        Try
            '
            ' オプショナルダイアログを生成する
            '
            Using objDlg As New dlgMessageBox2REx
                ' This dialog type takes two extra arguments beyond the plain one: the caption
                ' array and the additional message. How captions map to buttons is decided by the
                ' dialog.
                With objDlg
                    '
                    ' ダイアログにコンテンツを設定する
                    '
                    Call .SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault, tblButtonText, strAddMessage)
                    ' 
                    ' ダイアログを表示
                    '
                    If FP_CanUseOwnerForm(objOwner) Then
                        ' The owner handling matches DialogShow exactly, so only the dialog class
                        ' and its content differ.
                        .StartPosition = FormStartPosition.CenterParent
                        .ShowDialog(objOwner)
                        objOwner.Refresh()
                    Else
                        .StartPosition = FormStartPosition.CenterScreen
                        ' Even without an owner, the extended captions and additional message are
                        ' still shown.
                        .ShowDialog()
                    End If
                    '
                    ' 画面エレメントの更新
                    '
                    Application.DoEvents()

                    ' 
                    ' 定型 Dialog の戻り値を返却する
                    '
                    Return .prpReturnValue
                End With
            End Using  ' objDlg
        Catch ex As Exception
            '
            ' 例外時には MsgBox をエミュレートする
            '
            Return MessageBox.Show(strMessage, strTitle, intButtons, intIcon, intDefault)
        End Try
    End Function

    ''' <summary>
    ''' Written only by the two constructors and read only by the DialogShow overload without an
    ''' owner parameter. The other methods always use the owner passed to them.
    ''' </summary>
    Private g_objOwnerForm As Form = Nothing
    '========================================================================================
    ' 関  数: DialogShowTm
    '
    ' 返  値: DialogResult
    '
    ' 機  能: インターバルを指定して MsgBox ダイアログを表示する
    '
    ' 引  数: ByRef    objOwner    : オーナーフォーム
    '         ByVal    strMessage  : 表示メッセージ
    '         ByVal    intInterval : インターバル
    '         ByVal    strTitle    : MsgBox タイトル
    '         ByVal    intButtons  : MsgBox ボタン定数
    '         ByVal    intIcon     : MsgBox アイコン定数
    '         ByVal    intDefault  : MsgBox デフォルトボタン定数
    '========================================================================================
    Public Function DialogShowTm(ByRef objOwner As Form, _
        ByVal strMessage As String, _
        ByVal intInterval As Integer, _
        ByVal strTitle As String, _
        ByVal intButtons As MessageBoxButtons, _
        ByVal intIcon As MessageBoxIcon, _
        Optional ByVal intDefault As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        '****************************************************************************************
        '
        ' MsgBox Dialog 表示
        '
        '****************************************************************************************
        Try
            '
            ' ダイアログ option Dialog を生成する
            '
            Using objDlg As New dlgMessageBox2R
                ' Built with the same dialog class as DialogShow. Only the interval setting that
                ' follows sets this method apart.
                With objDlg
                    '
                    ' ダイアログにコンテンツを設定する
                    '
                    Call .SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault)
                    ' Assigned after SetMessageBox and before ShowDialog, so the dialog has it
                    ' before it appears. The MessageBox.Show fallback ignores the interval.
                    .prpInterval = intInterval
                    '
                    ' ダイアログ表示
                    '
                    If FP_CanUseOwnerForm(objOwner) Then
                        ' The owner check is the same here as in the other methods.
                        .StartPosition = FormStartPosition.CenterParent
                        .ShowDialog(objOwner)
                        ' Repaints the owner once the dialog has closed, as the other methods do.
                        objOwner.Refresh()
                    Else
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End If
                    '
                    ' 画面更新
                    '
                    Application.DoEvents()

                    '
                    ' ダイアログの戻り値を帰す
                    '
                    Return .prpReturnValue
                End With
            End Using ' objDlg
        Catch ex As Exception
            '
            ' 例外が発生した場合には
            ' オーナーフォームなしの MsgBox 関数を起動する
            '
            Return MessageBox.Show(strMessage, strTitle, intButtons, intIcon, intDefault)
        End Try
    End Function

    ''' <summary>
    ''' True when the owner can carry a dialog centred on it: it exists, is not disposed, is visible
    ''' and is not minimised.
    ''' </summary>
    Private Function FP_CanUseOwnerForm(ByVal objOwner As Form) As Boolean
        ' AndAlso short-circuits, so IsDisposed, Visible and WindowState are never read on
        ' Nothing. For example, a visible but minimised owner fails the last test and the caller
        ' then uses CenterScreen, as does a form with Visible set to False.
        Return objOwner IsNot Nothing AndAlso Not objOwner.IsDisposed AndAlso
               objOwner.Visible AndAlso objOwner.WindowState <> FormWindowState.Minimized
    End Function
End Class
