'
'   Stand-in for the Windows Script Host object library (IWshRuntimeLibrary), part of a Windows host
'   this machine does not have. A shortcut is written as a plain text file that holds its values,
'   one "Name=value" a line, and the network drives are the machine's network mounts.
'
Namespace IWshRuntimeLibrary

    Public Class WshShell
        Public Function CreateShortcut(PathLink As String) As Object
            Return New IWshShortcut(PathLink)
        End Function
    End Class

    Public Class IWshShortcut
        Private ReadOnly g_strFullName As String

        Public Property TargetPath As String = String.Empty
        Public Property WorkingDirectory As String = String.Empty
        Public Property WindowStyle As Integer = 1
        Public Property Description As String = String.Empty
        Public Property IconLocation As String = String.Empty

        Friend Sub New(strFullName As String)
            g_strFullName = strFullName
        End Sub

        ''' <summary>Writes the shortcut file; fails as the real one does when its folder does not exist.</summary>
        Public Sub Save()
            File.WriteAllLines(g_strFullName, {"TargetPath=" & TargetPath, "WorkingDirectory=" & WorkingDirectory,
                                               "WindowStyle=" & WindowStyle.ToString(), "Description=" & Description,
                                               "IconLocation=" & IconLocation})
        End Sub
    End Class

    Public Class IWshNetwork_Class
        ''' <summary>
        ''' The mounted network shares as pairs: where each is mounted, then its source written as a
        ''' UNC path. A machine with no such mount lists none.
        ''' </summary>
        Public Function EnumNetworkDrives() As String()
            Dim lstDrives As New List(Of String)
            If File.Exists("/proc/mounts") Then
                For Each strLine As String In File.ReadAllLines("/proc/mounts")
                    Dim aryField() As String = strLine.Split(" "c)
                    If aryField.Length > 2 AndAlso (aryField(2).StartsWith("cifs") OrElse aryField(2).StartsWith("smb") OrElse aryField(2).StartsWith("nfs")) Then
                        lstDrives.Add(aryField(1))
                        lstDrives.Add("\\" & aryField(0).TrimStart("/"c).Replace(":/", "/").Replace("/"c, "\"c))
                    End If
                Next
            End If
            Return lstDrives.ToArray()
        End Function
    End Class

End Namespace
