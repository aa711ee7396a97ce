''' <summary>
''' prpReturnValue stays False until something in the class sets g_blnReturnValue. The other three
''' properties are write-only, so callers supply the owner, progress bar and data but cannot read
''' them back.
''' </summary>
Friend Class clsMakeTemplateAddin
    Private g_objOwner As Object
    Private g_objProgressBar As System.Windows.Forms.ProgressBar
    Private g_objMakeExcelData As g_typMakeExcelData
    Private g_blnReturnValue As Boolean = False

    Friend WriteOnly Property prpOwner() As Object
        Set(ByVal Value As Object)
            g_objOwner = Value
        End Set
    End Property

    Friend WriteOnly Property prpProgressBar() As System.Windows.Forms.ProgressBar
        Set(ByVal Value As System.Windows.Forms.ProgressBar)
            g_objProgressBar = Value
        End Set
    End Property

    Friend WriteOnly Property prpMakeExcelData() As g_typMakeExcelData
        Set(ByVal Value As g_typMakeExcelData)
            g_objMakeExcelData = Value
        End Set
    End Property

    Friend ReadOnly Property prpReturnValue() As Boolean
        Get
            Return g_blnReturnValue
        End Get
    End Property

End Class
