''' <summary>
''' Icons of the entries on the bar.
''' </summary>
Public Class Icons

    ''' <summary>
    ''' The icon associated with the file, or Nothing where there is none (a folder, a missing file
    ''' or a drive root), so that the caller falls back to its own image.
    ''' </summary>
    Public Shared Function GetIconFromFile(ByVal iPath As String) As Icon
        If Not IO.File.Exists(iPath) Then Return Nothing
        Try
            Return Icon.ExtractAssociatedIcon(iPath)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
