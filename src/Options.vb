''' <summary>
''' Persists the shared cOptions instance in Data as XML at Path, a file under the user's
''' application-data folder. Load replaces Data with the deserialized file when the file exists, and
''' otherwise keeps the default instance. It then prunes Data.Entries in two passes: first,
''' non-system entries that are not drive types and whose path is neither an existing file nor a
''' directory; second, any entry whose path ends in ":\" but is not the root of a drive that is
''' present now. Removals are gathered in a list and applied after both passes, so Data.Entries is
''' not changed while it is being enumerated. Save creates the folder when the file is missing and
''' writes Data over the file.
''' </summary>
Public Class Options

    Public Shared Data As New cOptions
    Public Shared Path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\QuickAccessBar\Settings.xml"

    Public Shared Sub Load()
        If IO.File.Exists(Path) Then
            Dim xml As New Xml.Serialization.XmlSerializer(GetType(cOptions))
            Dim reader As New IO.StreamReader(Path)
            Try
                Data = xml.Deserialize(reader)
            Finally
                ' Closed even when the file cannot be read, so it is not left locked.
                reader.Close()
            End Try
            reader = Nothing
            xml = Nothing
        End If

        'Remove non-existing entries
        Dim toRemove As New List(Of cBarEntry)
        For Each entry As cBarEntry In Data.Entries
            If Not entry.IsSystemEntry And entry.EntryType <> cBarEntry.eEntryType.HDD And entry.EntryType <> cBarEntry.eEntryType.Network _
                And entry.EntryType <> cBarEntry.eEntryType.Optical And entry.EntryType <> cBarEntry.eEntryType.Removable Then
                If Not IO.File.Exists(entry.Path) And Not IO.Directory.Exists(entry.Path) Then
                    toRemove.Add(entry)
                End If
            End If
        Next

        'Remove also activated but unavailable drives
        Dim avdr As New List(Of String)
        Dim drvs() As IO.DriveInfo = IO.DriveInfo.GetDrives()
        For Each dr As IO.DriveInfo In drvs
            avdr.Add(dr.RootDirectory.FullName)
        Next
        For Each entry As cBarEntry In Data.Entries
            If entry.Path.EndsWith(":\") And Not avdr.Contains(entry.Path) Then
                toRemove.Add(entry)
            End If
        Next

        For Each entry As cBarEntry In toRemove
            Data.Entries.Remove(entry)
        Next
        toRemove.Clear()
        toRemove = Nothing
    End Sub

    Public Shared Sub Save()
        If Not IO.File.Exists(Path) Then IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Path))

        Dim xml As New Xml.Serialization.XmlSerializer(GetType(cOptions))
        Dim writer As New IO.StreamWriter(Path)
        xml.Serialize(writer, Data)
        writer.Close()
        writer = Nothing
        xml = Nothing
    End Sub

End Class
