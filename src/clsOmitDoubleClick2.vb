' Reports whether a repeated trigger, such as the second click of a double click, arrives before
' the application has gone idle. CheckDoubleClick sets a flag on the first call and answers True
' to later calls until Application.Idle clears it. It also answers True while the form is not
' marked Shown or is closing. Load resets the flags, FormClosing sets Closing, and FormClosed
' detaches the Idle handler, which Load attaches again.
Option Explicit On

Option Strict On

Friend Class clsOmitDoubleClick2

    Private g_objOwnerForm As Form = Nothing
    Private g_blnEnableAppIdle As Boolean = False

    Private g_blnShown As Boolean = False
    Private g_blnFirstShown As Boolean = True

    Private g_blnOmitDoubleClick As Boolean = False
    Private g_blnClosing As Boolean = False

    ''' <summary>
    ''' Application.Idle is a shared event, so the subscription keeps this object alive until
    ''' FormClosed removes it. blnEnabledClass is set True through ByRef.
    ''' </summary>
    Friend Sub New(ByRef objOwner As Form,
                   Optional ByVal blnUseClosing As Boolean = True,
                   Optional ByRef blnEnabledClass As Boolean = False)

        g_objOwnerForm = objOwner
        AddHandler g_objOwnerForm.Load, AddressOf Form_Load

        AddHandler g_objOwnerForm.FormClosed, AddressOf Form_FormClosed
        If blnUseClosing Then
            AddHandler g_objOwnerForm.FormClosing,
                       AddressOf Form_FormClosing
        End If
        AddHandler Application.Idle, AddressOf Application_Idle
        g_blnEnableAppIdle = True

        g_blnFirstShown = True
        blnEnabledClass = True
    End Sub

    Private Sub Application_Idle(sender As Object, e As EventArgs)
        If g_blnOmitDoubleClick Then
            g_blnOmitDoubleClick = False
        End If
    End Sub

    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs)
        If g_blnEnableAppIdle = True Then
            RemoveHandler Application.Idle, AddressOf Application_Idle
            g_blnEnableAppIdle = False
        End If
    End Sub

    Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs)
        g_blnClosing = True
    End Sub


    Private Sub Form_Load(sender As Object, e As EventArgs)
        If g_blnEnableAppIdle = False Then
            AddHandler Application.Idle, AddressOf Application_Idle
            g_blnEnableAppIdle = True
        End If
        g_blnOmitDoubleClick = False
        g_blnShown = False
        g_blnClosing = False
    End Sub

    '@機能：ダブルクリック起動防止
    '@引数：blnOmitSet=True:特定操作でダブルクリック起動防止解除
    '@返値：True=起動する/False=起動キャンセル
    Friend Function CheckDoubleClick(Optional ByVal blnOmitSet As Boolean = False) _
                                     As Boolean
        ' Trace: with Shown True and not closing, the first call returns False and sets the flag,
        ' a second call before the queue empties returns True, and after Idle the next call
        ' returns False again. With blnOmitSet True the call returns False without setting the
        ' flag, so the next call also returns False.
        CheckDoubleClick = False

        If g_blnOmitDoubleClick OrElse
           g_blnShown = False OrElse
           g_blnClosing Then
            CheckDoubleClick = True
        ElseIf blnOmitSet = False Then
            '特定操作でDoubleClick解除解除
            g_blnOmitDoubleClick = True
        End If
    End Function

#Region " Property "

    ''' <summary>
    ''' Nothing in this class sets Shown True, so the caller has to. Until it does, every call to
    ''' CheckDoubleClick returns True, and setting it True also clears Closing.
    ''' </summary>
    Friend Property Shown As Boolean
        Get
            Return g_blnShown
        End Get
        Set(value As Boolean)
            g_blnShown = value
            If g_blnShown Then
                g_blnClosing = False
            End If
        End Set
    End Property

    Friend Property FirstShown As Boolean
        Get
            Return g_blnFirstShown
        End Get
        Set(value As Boolean)
            g_blnFirstShown = value
        End Set
    End Property

    Friend Property OmitDoubleClick As Boolean
        Get
            Return g_blnOmitDoubleClick
        End Get
        Set(value As Boolean)
            g_blnOmitDoubleClick = value
        End Set
    End Property

    Friend Property Closing As Boolean
        Get
            Return g_blnClosing
        End Get
        Set(value As Boolean)
            g_blnClosing = value
        End Set
    End Property

#End Region

End Class
