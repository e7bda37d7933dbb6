' Stand-in for the Windows shell's "Shell.Application" object, which is not here under Mono.
' CreateObject("Shell.Application") finds this class by its ProgId. NameSpace(folder) returns a
' Shell32.Folder whose GetDetailsOf reads an mp3 file's own tags (ID3v2.3/2.4, else ID3v1) and
' length (from the MPEG frame header) through TagLibSharp, for the shell's detail columns the
' program asks for.
Imports System.Runtime.InteropServices

<ProgId("Shell.Application")>
Public Class ShellApplication
    Public Function [NameSpace](ByVal vDir As Object) As Shell32.Folder
        Return New ShellFolder(CStr(vDir))
    End Function
End Class

Public Class ShellFolder
    Implements Shell32.Folder

    Private ReadOnly m_strPath As String

    Public Sub New(ByVal strPath As String)
        m_strPath = strPath
    End Sub

    Public ReadOnly Property Title As String Implements Shell32.Folder.Title
        Get
            Return Path.GetFileName(m_strPath)
        End Get
    End Property

    Public Function ParseName(ByVal bName As String) As Shell32.FolderItem Implements Shell32.Folder.ParseName
        If Not File.Exists(Path.Combine(m_strPath, bName)) Then Return Nothing
        Return New ShellFolderItem(bName)
    End Function

    ' Columns: 13 artist, 14 album, 15 year, 21 title, 26 track, 27 length (hh:mm:ss). Like the
    ' shell, it answers "" for a file it cannot read.
    Public Function GetDetailsOf(ByVal vItem As Object, ByVal iColumn As Integer) As String Implements Shell32.Folder.GetDetailsOf
        Dim item As Shell32.FolderItem = CType(vItem, Shell32.FolderItem)
        Dim media As TagLib.File
        Try
            media = TagLib.File.Create(Path.Combine(m_strPath, item.Name))
        Catch ex As Exception
            Return ""
        End Try
        Using media
            Select Case iColumn
                Case 13
                    Return If(media.Tag.JoinedPerformers, "")
                Case 14
                    Return If(media.Tag.Album, "")
                Case 15
                    Return If(media.Tag.Year = 0, "", media.Tag.Year.ToString())
                Case 21
                    Return If(media.Tag.Title, "")
                Case 26
                    Return If(media.Tag.Track = 0, "", media.Tag.Track.ToString())
                Case 27
                    Dim length As TimeSpan = media.Properties.Duration
                    Return New TimeSpan(length.Days, length.Hours, length.Minutes, length.Seconds).ToString()
            End Select
        End Using
        Return ""
    End Function
End Class

Public Class ShellFolderItem
    Implements Shell32.FolderItem

    Private m_strName As String

    Public Sub New(ByVal strName As String)
        m_strName = strName
    End Sub

    Public Property Name As String Implements Shell32.FolderItem.Name
        Get
            Return m_strName
        End Get
        Set(ByVal value As String)
            m_strName = value
        End Set
    End Property
End Class
