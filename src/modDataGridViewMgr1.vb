''' <summary>
''' Column set-up of a DataGridView from a table of column descriptions, and the widths and order
''' that a user changed, kept as text such as "30,150,80" (one value per column in column order).
''' Saved text that does not fit the grid's columns is ignored and the design values stay.
''' </summary>
Module modDataGridViewMgr1

    '■列定義
    Friend Structure g_typDGVColInfo
        Public HeaderText As String                         '見出し
        ''' <summary>
        ''' The design width. GP_AdjustColumnWidth overwrites it with a saved width, so read the
        ''' defaults with FP_GetDefaultColumnWidth first.
        ''' </summary>
        Public Width As Integer                             '列幅
        Public Alignment As DataGridViewContentAlignment    '配置
        Public SortMode As DataGridViewColumnSortMode       '並べ替え
        Public Format As String                             '書式
        Public Visible As Boolean                           '表示
    End Structure

    '■列定義を１件追加(最初はNothingのテーブル)
    Friend Sub GP_SetColumnInfo(ByRef tblColInfo() As g_typDGVColInfo, ByVal strHeaderText As String, ByVal intWidth As Integer,
                                ByVal objAlignment As DataGridViewContentAlignment, ByVal objSortMode As DataGridViewColumnSortMode,
                                ByVal strFormat As String, ByVal blnVisible As Boolean)
        ' The index starts at 0 for a Nothing table and otherwise grows by one, so the order of
        ' calls is the column order: three calls give indexes 0, 1 and 2.
        Dim intIx As Integer = If(tblColInfo Is Nothing, 0, tblColInfo.Length)
        ReDim Preserve tblColInfo(intIx)
        With tblColInfo(intIx)
            .HeaderText = strHeaderText
            .Width = intWidth
            .Alignment = objAlignment
            .SortMode = objSortMode
            .Format = strFormat
            .Visible = blnVisible
        End With
    End Sub

    '■定義された列幅の配列
    Friend Function FP_GetDefaultColumnWidth(ByVal tblColInfo() As g_typDGVColInfo) As Integer()
        ' Call this before GP_AdjustColumnWidth changes Width; the result is what
        ' GP_ResetDGVColumnChange restores.
        Return Array.ConvertAll(tblColInfo, Function(typColInfo) typColInfo.Width)
    End Function

    '■保存された列幅を列定義に戻す
    Friend Sub GP_AdjustColumnWidth(ByRef tblColInfo() As g_typDGVColInfo, ByVal strSavedWidth As String)
        ' All or nothing: a wrong count or any bad value leaves every design width in place, e.g.
        ' "30,150" for three columns changes none of them.
        Dim tblWidth() As Integer = FP_SplitSavedText(strSavedWidth, tblColInfo.Length)
        If tblWidth Is Nothing Then Exit Sub
        For intIx As Integer = 0 To tblColInfo.GetUpperBound(0)
            tblColInfo(intIx).Width = tblWidth(intIx)
        Next
    End Sub

    '■列定義からDataGridViewの列と動作を設定
    Friend Sub GP_InitDataGridView1(ByVal objDGV As DataGridView, ByVal tblColInfo() As g_typDGVColInfo,
                                    ByVal intFrozenColumns As Integer, ByVal intRowHeight As Integer,
                                    ByVal objSelectionMode As DataGridViewSelectionMode, ByVal blnReadOnly As Boolean,
                                    ByVal blnAllowUserToResizeColumns As Boolean, ByVal blnAllowUserToOrderColumns As Boolean,
                                    ByVal blnAllowUserToAddRows As Boolean, ByVal blnAllowUserToDeleteRows As Boolean,
                                    ByVal objDefaultCellStyle As DataGridViewCellStyle, ByVal objColumnHeadersStyle As DataGridViewCellStyle,
                                    ByVal blnMultiSelect As Boolean, ByVal blnRowHeadersVisible As Boolean)
        With objDGV
            .Columns.Clear()
            For Each typColInfo As g_typDGVColInfo In tblColInfo
                Dim objColumn As New DataGridViewTextBoxColumn()
                objColumn.HeaderText = typColInfo.HeaderText
                ' The width is never below the column's MinimumWidth, so a saved width of 0, which
                ' FP_SplitSavedText lets through, becomes the minimum.
                objColumn.Width = Math.Max(objColumn.MinimumWidth, typColInfo.Width)
                objColumn.DefaultCellStyle.Alignment = typColInfo.Alignment
                objColumn.DefaultCellStyle.Format = typColInfo.Format
                objColumn.SortMode = typColInfo.SortMode
                objColumn.Visible = typColInfo.Visible
                ' Count before Add is this column's index, so the first intFrozenColumns columns
                ' are frozen: 2 freezes columns 0 and 1, and 0 freezes none.
                objColumn.Frozen = .Columns.Count < intFrozenColumns
                .Columns.Add(objColumn)
            Next
            .RowTemplate.Height = intRowHeight
            .SelectionMode = objSelectionMode
            .ReadOnly = blnReadOnly
            .AllowUserToResizeColumns = blnAllowUserToResizeColumns
            .AllowUserToOrderColumns = blnAllowUserToOrderColumns
            .AllowUserToAddRows = blnAllowUserToAddRows
            .AllowUserToDeleteRows = blnAllowUserToDeleteRows
            ' Nothing keeps the grid's current style.
            If objDefaultCellStyle IsNot Nothing Then .DefaultCellStyle = objDefaultCellStyle
            If objColumnHeadersStyle IsNot Nothing Then .ColumnHeadersDefaultCellStyle = objColumnHeadersStyle
            .MultiSelect = blnMultiSelect
            .RowHeadersVisible = blnRowHeadersVisible
        End With
    End Sub

    '■保存用：列幅
    Friend Function FP_GetDGVColumnWidth(ByVal objDGV As DataGridView) As String
        ' Widths are listed by column index, not by display position, which matches tblColInfo's
        ' order for GP_AdjustColumnWidth.
        Return String.Join(",", objDGV.Columns.Cast(Of DataGridViewColumn).Select(Function(objColumn) objColumn.Width))
    End Function

    '■保存用：列の表示順
    Friend Function FP_GetDGVColumnDisplayIndex(ByVal objDGV As DataGridView) As String
        ' Entry i is where column i is shown: "2,0,1" shows column 0 third.
        Return String.Join(",", objDGV.Columns.Cast(Of DataGridViewColumn).Select(Function(objColumn) objColumn.DisplayIndex))
    End Function

    '■保存された列の表示順を戻す(0～列数-1の並びでなければ無視)
    Friend Sub GP_AdjustDGVColumnDisplayIndex(ByVal objDGV As DataGridView, ByVal strSavedIndex As String)
        Dim tblDisplayIndex() As Integer = FP_SplitSavedText(strSavedIndex, objDGV.Columns.Count)
        If tblDisplayIndex Is Nothing Then Exit Sub
        ' The values must be exactly 0 to count-1, each once: "1,0,2" passes, but "0,0,2" and
        ' "0,1,3" do not.
        If Not tblDisplayIndex.OrderBy(Function(intIndex) intIndex).SequenceEqual(Enumerable.Range(0, tblDisplayIndex.Length)) Then Exit Sub
        ' 表示位置の小さい順に置くと、後の列が先の列を動かさない
        For intIx As Integer = 0 To tblDisplayIndex.GetUpperBound(0)
            Dim intDisplayIndex As Integer = intIx
            ' This finds the column that holds the display position: with "2,0,1", position 0 is
            ' column 1, position 1 is column 2 and position 2 is column 0.
            Dim objColumn As DataGridViewColumn = objDGV.Columns(Array.IndexOf(tblDisplayIndex, intDisplayIndex))
            objColumn.DisplayIndex = intDisplayIndex
            If objColumn.DisplayIndex <> intDisplayIndex Then
                ' A runtime that settles equal display indexes by column index (Mono) leaves the column one
                ' place to the right; the column in its way then goes behind all the others.
                objDGV.Columns.Cast(Of DataGridViewColumn).Single(Function(objOther) objOther.DisplayIndex = intDisplayIndex).DisplayIndex = objDGV.Columns.Count
            End If
        Next
    End Sub

    '■列幅・列順を定義時に戻す(確認あり)
    Friend Sub GP_ResetDGVColumnChange(ByVal objOwner As Form, ByVal objDGV As DataGridView, ByVal tblDefaultWidth() As Integer,
                                       ByVal strTitle As String, ByVal blnNoConfirm As Boolean)
        ' Only Yes goes on; No, or closing the box, keeps the layout. blnNoConfirm skips the
        ' question.
        If Not blnNoConfirm AndAlso
           MessageBox2.DialogShow(objOwner, "列の配置と列幅を初期状態に戻します。" & vbNewLine & vbNewLine & "よろしいですね。", strTitle,
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
            Exit Sub
        End If
        ' tblDefaultWidth needs one width per column, in column order, as FP_GetDefaultColumnWidth
        ' returns them; each display position is set back to its column index.
        For intIx As Integer = 0 To objDGV.Columns.Count - 1
            objDGV.Columns(intIx).DisplayIndex = intIx
            objDGV.Columns(intIx).Width = tblDefaultWidth(intIx)
        Next
    End Sub

    '■見出しクリック(並べ替え)後はカレントセルを置かない
    Friend Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        ' Attach this to ColumnHeaderMouseClick; the grid then shows no current cell after
        ' sorting.
        CType(sender, DataGridView).CurrentCell = Nothing
    End Sub

    '■"30,150,…" を列数分の0以上の数値に。合わなければNothing
    Private Function FP_SplitSavedText(ByVal strSaved As String, ByVal intCount As Integer) As Integer()
        ' Prefixing String.Empty turns Nothing into an empty string for Split. An empty string
        ' yields one empty item, which fails either the count or TryParse, so the result is
        ' Nothing.
        Dim aryItem() As String = (String.Empty & strSaved).Split(","c)
        Dim tblValue(intCount - 1) As Integer
        If aryItem.Length <> intCount Then Return Nothing
        For intIx As Integer = 0 To intCount - 1
            ' A value that is not a number, or is negative, rejects the whole list: "30,abc,80"
            ' gives Nothing.
            If Not Integer.TryParse(aryItem(intIx), tblValue(intIx)) OrElse tblValue(intIx) < 0 Then Return Nothing
        Next
        Return tblValue
    End Function

End Module
