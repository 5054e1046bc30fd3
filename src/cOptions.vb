''' <summary>
''' All settings of the bar. Options.Load and Options.Save read and write it with XmlSerializer,
''' so every setting is a public read/write property; the values set here are a first start's.
''' </summary>
Public Class cOptions
    Private vEntries As New List(Of cBarEntry)
    Private vAutohide As Boolean = False
    Private vSearchOnline As Boolean = False
    Private vAutomaticAddOnChange As Boolean = False
    Private vAlwaysOnTop As Boolean = False
    Private vFirstStartupDone As Boolean = False
    Private vOpeningSpeed As Integer = 4
    Private vOpeningDelay As Integer = 300
    Private vTintHue As Integer = 210
    Private vTintSaturation As Single = 0.6F
    Private vTintValue As Single = 0.8F
    Private vPosition As ePosition = ePosition.Top
    Private vUpdateAddress As String = "https://www.updates.example/QAB/Version.php"

    ''' <summary>
    ''' XmlSerializer stores these values by name, as it does cBarEntry.eEntryType.
    ''' </summary>
    Public Enum ePosition
        Top
        Bottom
        Left
        Right
    End Enum

    Public Property Entries As List(Of cBarEntry)
        Get
            Return vEntries
        End Get
        Set(ByVal value As List(Of cBarEntry))
            vEntries = value
        End Set
    End Property

    Public Property Autohide As Boolean
        Get
            Return vAutohide
        End Get
        Set(ByVal value As Boolean)
            vAutohide = value
        End Set
    End Property

    Public Property SearchOnline As Boolean
        Get
            Return vSearchOnline
        End Get
        Set(ByVal value As Boolean)
            vSearchOnline = value
        End Set
    End Property

    Public Property AutomaticAddOnChange As Boolean
        Get
            Return vAutomaticAddOnChange
        End Get
        Set(ByVal value As Boolean)
            vAutomaticAddOnChange = value
        End Set
    End Property

    Public Property AlwaysOnTop As Boolean
        Get
            Return vAlwaysOnTop
        End Get
        Set(ByVal value As Boolean)
            vAlwaysOnTop = value
        End Set
    End Property

    ''' <summary>
    ''' Set once the first start has asked whether to search online.
    ''' </summary>
    Public Property FirstStartupDone As Boolean
        Get
            Return vFirstStartupDone
        End Get
        Set(ByVal value As Boolean)
            vFirstStartupDone = value
        End Set
    End Property

    ''' <summary>
    ''' Pixels the bar moves on each tick while it slides (frmOptions: 1, 2, 4, 6 or 10).
    ''' </summary>
    Public Property OpeningSpeed As Integer
        Get
            Return vOpeningSpeed
        End Get
        Set(ByVal value As Integer)
            vOpeningSpeed = value
        End Set
    End Property

    ''' <summary>
    ''' Milliseconds the pointer must rest on the hidden bar before it opens.
    ''' </summary>
    Public Property OpeningDelay As Integer
        Get
            Return vOpeningDelay
        End Get
        Set(ByVal value As Integer)
            vOpeningDelay = value
        End Set
    End Property

    Public Property TintHue As Integer
        Get
            Return vTintHue
        End Get
        Set(ByVal value As Integer)
            vTintHue = value
        End Set
    End Property

    Public Property TintSaturation As Single
        Get
            Return vTintSaturation
        End Get
        Set(ByVal value As Single)
            vTintSaturation = value
        End Set
    End Property

    Public Property TintValue As Single
        Get
            Return vTintValue
        End Get
        Set(ByVal value As Single)
            vTintValue = value
        End Set
    End Property

    Public Property Position As ePosition
        Get
            Return vPosition
        End Get
        Set(ByVal value As ePosition)
            vPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Where the update check fetches the version file, "version#download-address".
    ''' </summary>
    Public Property UpdateAddress As String
        Get
            Return vUpdateAddress
        End Get
        Set(ByVal value As String)
            vUpdateAddress = value
        End Set
    End Property
End Class
