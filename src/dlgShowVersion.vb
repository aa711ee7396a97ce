''' <summary>
''' The version dialog: the title, version, copyright and description set in the project file, read
''' through My.Application.Info. OK and Esc close it.
''' </summary>
Friend Class dlgShowVersion

    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With My.Application.Info
            LBL_TITLE.Text = .Title
            LBL_VERSION.Text = "バージョン " & .Version.ToString()
            LBL_COPYRIGHT.Text = .Copyright
            LBL_DESCRIPTION.Text = .Description
        End With
    End Sub

End Class
