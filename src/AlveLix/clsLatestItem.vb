' Holds what DetectLatestItem reads for one entry of the update list, plus two flags: whether the
' list was reached and whether the entry was found. Every field starts as empty text or False, so
' anything left unfilled reads as "" rather than Nothing, and all values stay as the unparsed text
' read from the list.
Namespace AlveLix
Class clsLatestItem
    Private cItem As String = ""
    Private cVersion As String = ""
    Private cDateStamp As String = ""
    Private cWebBased As Boolean = False
    Private cLocation As String = ""
    Private cFileName As String = ""
    Private cAuthor As String = ""
    Private cChecksum As String = ""
    Private cError As String = ""
    Private cSize As String = ""
    Private cItemFound As Boolean = False
    Private cFileFound As Boolean = False
    ''' <summary>
    ''' Set to True by DetectLatestItem only when a row's item column matches the searched name;
    ''' CheckForGUIUpdates acts on the other values only when this is True.
    ''' </summary>
    Public Property ItemFound() As Boolean
        Get
            ItemFound = cItemFound
        End Get
        Set(ByVal value As Boolean)
            cItemFound = value
        End Set
    End Property


    ''' <summary>
    ''' True once the list file exists or the web response has arrived, even if the entry is then
    ''' not found.
    ''' </summary>
    Public Property FileFound() As Boolean
        Get
            FileFound = cFileFound
        End Get
        Set(ByVal value As Boolean)
            cFileFound = value
        End Set
    End Property

    Public Property Size() As String
        Get
            Size = cSize
        End Get
        Set(ByVal value As String)
            cSize = value
        End Set
    End Property
    ''' <summary>
    ''' Empty means no error; GetLatestVersions and CheckForGUIUpdates treat any non-empty text as a
    ''' failed lookup.
    ''' </summary>
    Public Property ErrorString() As String
        Get
            ErrorString = cError
        End Get
        Set(ByVal value As String)
            cError = value
        End Set
    End Property
    ''' <summary>
    ''' Filled from index 8 of the matching row; index 7 is never read.
    ''' </summary>
    Public Property Checksum() As String
        Get
            Checksum = cChecksum
        End Get
        Set(ByVal value As String)
            cChecksum = value
        End Set
    End Property
    Public Property Location() As String
        Get
            Location = cLocation
        End Get
        Set(ByVal value As String)
            cLocation = value
        End Set
    End Property
    Public Property FileName() As String
        Get
            FileName = cFileName
        End Get
        Set(ByVal value As String)
            cFileName = value
        End Set
    End Property
    Public Property Authors() As String
        Get
            Authors = cAuthor
        End Get
        Set(ByVal value As String)
            cAuthor = value
        End Set
    End Property
    Public Property Item() As String
        Get
            Item = cItem
        End Get
        Set(ByVal value As String)
            cItem = value
        End Set
    End Property
    Public Property Version() As String
        Get
            Version = cVersion
        End Get
        Set(ByVal value As String)
            cVersion = value
        End Set
    End Property
    Public Property ItemDate() As String
        Get
            ItemDate = cDateStamp
        End Get
        Set(ByVal value As String)
            cDateStamp = value
        End Set
    End Property
    ''' <summary>
    ''' True when Location contains "http" in any letter case; this decides whether the update is
    ''' opened through explorer.exe or run as a file.
    ''' </summary>
    Public Property WebBased() As Boolean
        Get
            WebBased = cWebBased
        End Get
        Set(ByVal value As Boolean)
            cWebBased = value
        End Set
    End Property
End Class
End Namespace
