''' <summary>
''' Form size and position helpers. Every form is designed at 96 dpi with AutoScaleMode None, so
''' sizes are scaled here by the screen's dpi, and a restored position is kept fully on a screen.
''' </summary>
Module modFormDpiMgr1
    Private Const g_cnsDesignDpi As Single = 96.0F       ' デザイン時のDPI

    '■フォームと配下のコントロールを画面のDPIに合わせて拡大縮小(96dpiでは変化なし)
    Friend Sub GP_AdjustFormSizeByDpi(ByVal objForm As Form)
        Dim objScale As SizeF
        ' This reads the desktop's dpi; e.g. 144 dpi gives a factor of 1.5 each way.
        Using objGraphics As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            objScale = New SizeF(objGraphics.DpiX / g_cnsDesignDpi, objGraphics.DpiY / g_cnsDesignDpi)
        End Using
        If objScale.Width <> 1.0F OrElse objScale.Height <> 1.0F Then
            ' Form.Scale scales the form and its child controls. Calling it again on the same form
            ' scales it again, so call this once per form.
            objForm.Scale(objScale)
        End If
    End Sub

    '■同上(進捗・選択画面用)
    Friend Sub GP_AdjustFormSizeByDpi3(ByVal objForm As Form)
        GP_AdjustFormSizeByDpi(objForm)
    End Sub

    '■フォーム位置の復元(オーナー中央指定可)。画面外なら見える位置へ寄せる
    Friend Sub GP_FormAdjustLocation1(ByVal objForm As Form, ByVal objLocation As Point,
                                      ByVal blnCenterOwner As Boolean, ByVal objOwner As Object)
        If blnCenterOwner Then
            ' The form is centered on the owner form's bounds, or on the primary working area when
            ' the owner is not a Form.
            Dim objArea As Rectangle = If(TypeOf objOwner Is Form, CType(objOwner, Form).Bounds, Screen.PrimaryScreen.WorkingArea)
            objLocation = New Point(objArea.Left + (objArea.Width - objForm.Width) \ 2, objArea.Top + (objArea.Height - objForm.Height) \ 2)
        End If
        ' 位置が最も重なる(どこにも重ならなければ最も近い)画面の作業領域に収める
        Dim objWorkingArea As Rectangle = Screen.GetWorkingArea(New Rectangle(objLocation, objForm.Size))
        objForm.StartPosition = FormStartPosition.Manual
        ' The location is clamped into the area: a 400 px form at x 1800 in a 0–1920 area moves to
        ' 1520. A form wider than the area is pinned to its left edge, and the same holds for the
        ' top and the height.
        objForm.Location = New Point(Math.Max(objWorkingArea.Left, Math.Min(objLocation.X, objWorkingArea.Right - objForm.Width)),
                                     Math.Max(objWorkingArea.Top, Math.Min(objLocation.Y, objWorkingArea.Bottom - objForm.Height)))
    End Sub

    '■フォーム位置・サイズの復元。未保存の位置(0,0)はオーナーの中央
    Friend Sub GP_FormAdjustLocationSize2(ByVal objForm As Form, ByVal objOwner As Object,
                                          ByVal objLocation As Point, ByVal objSize As Size, ByVal objDesignSize As Size)
        ' The area is chosen from the saved rectangle; the size is then cut to fit that area so
        ' the location clamp can place the whole form.
        Dim objWorkingArea As Rectangle = Screen.GetWorkingArea(New Rectangle(objLocation, objSize))
        If objSize.IsEmpty Then objSize = objDesignSize
        objForm.Size = New Size(Math.Min(objSize.Width, objWorkingArea.Width), Math.Min(objSize.Height, objWorkingArea.Height))
        ' A location of (0,0) counts as unsaved and centers the form on its owner.
        GP_FormAdjustLocation1(objForm, objLocation, objLocation.IsEmpty, objOwner)
    End Sub

End Module
