Imports System.IO

''' <summary>
''' Reads an mp3 file's tags and length through the shell's folder details.
''' </summary>
Public Class MP3
    ' シェルの詳細列番号
    Private Const COLUMN_ARTIST As Integer = 13
    ''' <summary>
    ''' These numbers are passed to GetDetailsOf as column indices, and the shell's own column
    ''' numbering decides which detail each one returns, so a wrong number would silently put
    ''' another detail into the field.
    ''' </summary>
    Private Const COLUMN_ALBUM As Integer = 14
    Private Const COLUMN_YEAR As Integer = 15
    Private Const COLUMN_TITLE As Integer = 21
    Private Const COLUMN_TRACK As Integer = 26
    Private Const COLUMN_LENGTH As Integer = 27

    ''' <summary>
    ''' Every field starts as an empty string, so each property returns "" until GetInfo has run,
    ''' and each GetInfo call overwrites all six with the new file's values.
    ''' </summary>
    Private m_Title As String = ""
    Private m_PlayTime As String = ""
    Private m_Artist As String = ""
    Private m_AlbumTitle As String = ""
    Private m_TrackNo As String = ""
    Private m_SaleYear As String = ""

    Public ReadOnly Property Title() As String
        Get
            Return m_Title
        End Get
    End Property

    ''' <summary>
    ''' The length as "hh:mm:ss".
    ''' </summary>
    Public ReadOnly Property PlayTime() As String
        Get
            Return m_PlayTime
        End Get
    End Property

    Public ReadOnly Property Artist() As String
        Get
            Return m_Artist
        End Get
    End Property

    Public ReadOnly Property AlbumTitle() As String
        Get
            Return m_AlbumTitle
        End Get
    End Property

    Public ReadOnly Property TrackNo() As String
        Get
            Return m_TrackNo
        End Get
    End Property

    Public ReadOnly Property SaleYear() As String
        Get
            Return m_SaleYear
        End Get
    End Property

    '-----------------------------------------------------------
    ' 曲情報取得
    '-----------------------------------------------------------
    Public Sub GetInfo(ByVal strFilePath As String)

        ' The shell object is late-bound through its ProgId, so NameSpace is resolved at run time.
        ' The file is then looked up in two steps: first its folder, then its bare name inside
        ' that folder.
        Dim shell As Object = CreateObject("Shell.Application")
        Dim folder As Shell32.Folder = shell.NameSpace(Path.GetDirectoryName(strFilePath))
        Dim item As Shell32.FolderItem = folder.ParseName(Path.GetFileName(strFilePath))

        ' Each value is the text the shell shows for that column, not a parsed number, so TrackNo,
        ' SaleYear and PlayTime stay strings exactly as displayed.
        m_Title = folder.GetDetailsOf(item, COLUMN_TITLE)
        m_PlayTime = folder.GetDetailsOf(item, COLUMN_LENGTH)
        m_Artist = folder.GetDetailsOf(item, COLUMN_ARTIST)
        m_AlbumTitle = folder.GetDetailsOf(item, COLUMN_ALBUM)
        m_TrackNo = folder.GetDetailsOf(item, COLUMN_TRACK)
        m_SaleYear = folder.GetDetailsOf(item, COLUMN_YEAR)

    End Sub

End Class
