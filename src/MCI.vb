' Reads a media file's duration through the Windows MCI string interface in winmm.dll. GetTime
' opens the file under one fixed alias, asks MCI for its length, rounds the length up, and then
' stops and closes the alias. Because every command uses the same alias, the open, status and
' close steps must run in that order.
Imports System.Runtime.InteropServices
Public Class MCI

    Private m_aliasName As String = "MediaFile"

    Public Function GetTime(ByVal strFilePath As String) As Long
        Dim returnValue As Long
        Dim Length As Long

        Dim tempStr As String = "open """ + strFilePath + """ alias " + m_aliasName
        returnValue = mciSendString(tempStr, Nothing, 0, IntPtr.Zero)
        ' A nonzero MCI return code from the open command gives -1, and no close is sent.
        If returnValue <> 0 Then Return -1

        Length = SendMusicTime()

        ' Divides the reported length by 1000 and rounds any remainder up: 61500 becomes 62, and
        ' 60000 stays 60.
        Length = Length \ 1000 + IIf(Length Mod 1000 > 0, 1, 0)
        CloseMusic()
        Return Length
    End Function

    Private Function SendMusicTime() As Double
        Dim Temp As New System.Text.StringBuilder(255)
        mciSendString("status " + m_aliasName + " length", Temp, Temp.Capacity, IntPtr.Zero)
        ' Val parses the leading number of the reply text and gives 0 if the buffer is left empty.
        Return Val(Temp.ToString())
    End Function

    Private Sub CloseMusic()
        Dim tem As String = "stop " + m_aliasName
        mciSendString(tem, Nothing, 0, IntPtr.Zero)
        tem = "close " + m_aliasName
        mciSendString(tem, Nothing, 0, IntPtr.Zero)
    End Sub

    <DllImport("winmm.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function mciSendString(ByVal command As String, ByVal buffer As System.Text.StringBuilder, ByVal bufferSize As Integer, ByVal hwndCallback As IntPtr) As Integer
    End Function

End Class 'Class MCI
