''' <summary>
''' Holds the details of one webspace file as plain read-write properties, each backed by its own
''' private field with no validation or conversion. Nothing here fills the object; values stay at
''' their type defaults until a caller sets them, so Date properties read as Date.MinValue, Integer
''' properties as 0 and String properties as Nothing.
''' </summary>
Public Class WebspaceFilesClass

    Private _FileDateCreated As Date
    Private _FileDescriptions As String
    ''' <summary>
    ''' The start and end of the enable window are stored independently; nothing here checks that
    ''' the start comes before the end.
    ''' </summary>
    Private _EnableFrom As Date
    Private _EnableTo As Date
    Private _FolderId As Integer
    ''' <summary>
    ''' The path is kept as given alongside FOLDERID; nothing here keeps the two consistent.
    ''' </summary>
    Private _FolderPath As String
    Private _FileId As Integer
    Private _FileLabel As String
    Private _SecureAreaId As Integer
    ''' <summary>
    ''' Typed Integer, so a size above Integer.MaxValue cannot be held here.
    ''' </summary>
    Private _FileSize As Integer
    Private _FileTitle As String

    Public Property FILEDATECREATED() As Date
        Get
            Return _FileDateCreated
        End Get
        Set(ByVal value As Date)
            _FileDateCreated = value
        End Set
    End Property

    Public Property FILEDESCRIPTIONS() As String
        Get
            Return _FileDescriptions
        End Get
        Set(ByVal value As String)
            _FileDescriptions = value
        End Set
    End Property

    Public Property ENABLEFROM() As Date
        Get
            Return _EnableFrom
        End Get
        Set(ByVal value As Date)
            _EnableFrom = value
        End Set
    End Property

    Public Property ENABLETO() As Date
        Get
            Return _EnableTo
        End Get
        Set(ByVal value As Date)
            _EnableTo = value
        End Set
    End Property

    Public Property FOLDERID() As Integer
        Get
            Return _FolderId
        End Get
        Set(ByVal value As Integer)
            _FolderId = value
        End Set
    End Property

    Public Property FOLDERPATH() As String
        Get
            Return _FolderPath
        End Get
        Set(ByVal value As String)
            _FolderPath = value
        End Set
    End Property

    Public Property FILEID() As Integer
        Get
            Return _FileId
        End Get
        Set(ByVal value As Integer)
            _FileId = value
        End Set
    End Property

    Public Property FILELABEL() As String
        Get
            Return _FileLabel
        End Get
        Set(ByVal value As String)
            _FileLabel = value
        End Set
    End Property

    Public Property SECUREAREAID() As Integer
        Get
            Return _SecureAreaId
        End Get
        Set(ByVal value As Integer)
            _SecureAreaId = value
        End Set
    End Property

    Public Property FILESIZE() As Integer
        Get
            Return _FileSize
        End Get
        Set(ByVal value As Integer)
            _FileSize = value
        End Set
    End Property

    Public Property FILETITLE() As String
        Get
            Return _FileTitle
        End Get
        Set(ByVal value As String)
            _FileTitle = value
        End Set
    End Property

End Class
