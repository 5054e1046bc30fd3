''' <summary>
''' Holds one bar entry as plain read-write properties: a caption, a path, a used flag, a
''' system-entry flag and an eEntryType kind. The parameterless constructor is what XmlSerializer
''' needs to create instances when Options.Load reads the file; it then fills in the public
''' properties. The other constructor sets all five values at once. ToString returns the caption, so
''' the object shows as its caption wherever it is turned into text. Options.Load reads
''' IsSystemEntry and EntryType to decide whether an entry with a missing path is dropped.
''' </summary>
Public Class cBarEntry
    Private vCaption As String
    Private vPath As String
    Private vIsUsed As Boolean
    Private vIsSystemEntry As Boolean
    Private vEntryType As eEntryType

    Public Property Caption As String
        Get
            Return vCaption
        End Get
        Set(ByVal value As String)
            vCaption = value
        End Set
    End Property

    Public Property Path As String
        Get
            Return vPath
        End Get
        Set(ByVal value As String)
            vPath = value
        End Set
    End Property

    Public Property IsUsed As Boolean
        Get
            Return vIsUsed
        End Get
        Set(ByVal value As Boolean)
            vIsUsed = value
        End Set
    End Property

    Public Property IsSystemEntry As Boolean
        Get
            Return vIsSystemEntry
        End Get
        Set(ByVal value As Boolean)
            vIsSystemEntry = value
        End Set
    End Property

    Public Enum eEntryType
        Folder
        Shortcut
        File
        HDD
        Optical
        Network
        Recycle
        ControlPanel
        Removable
        Unknown
    End Enum

    Public Property EntryType As eEntryType
        Get
            Return vEntryType
        End Get
        Set(ByVal value As eEntryType)
            vEntryType = value
        End Set
    End Property

    Public Sub New(ByVal iCaption As String, ByVal iPath As String, ByVal iIsUsed As Boolean, ByVal iIsSystemEntry As Boolean,
                   ByVal iEntryType As eEntryType)
        vCaption = iCaption
        vPath = iPath
        vIsUsed = iIsUsed
        vIsSystemEntry = iIsSystemEntry
        vEntryType = iEntryType
    End Sub

    Public Sub New()

    End Sub

    Public Overrides Function ToString() As String
        Return vCaption
    End Function

End Class
