' Holds application-wide constants and the environment-file logic that decides the product grade.
' GetAppPath resolves the data folder under the user's application data and creates it when
' missing. SystemGrade loads or creates Environment.xml in that folder, makes sure a PASSWORD
' element with a Value attribute exists, and saves the file. It then compares the stored value
' with CorrectPassword and returns the professional or the standard grade. SaveUpgradedEnvironment
' rewrites that value and relies on the file and element that SystemGrade creates. PostitType and
' TabType only hold integer codes.
Imports System.IO
Imports System.Xml

Public Class SystemConst
    Public Shared GRADE_STANDARD As Integer = 0
    Public Shared GRADE_PROFESSIONAL As Integer = 1
    Public Shared GRADE_LIMIT_LAUNCHER_ICONS As Integer = 20
    Public Shared GRADE_LIMIT_POSTIT_QUANTITY As Integer = 40
    Public Shared WebServer As String = "http://www.vendor.example"

    ''' <summary>
    ''' The file names begin with a backslash so they can be appended directly to the folder path
    ''' that GetAppPath returns.
    ''' </summary>
    Public Shared APP_FOLDER As String = "\BPFrame"
    Public Shared ENVIRONMENT_FILE As String = "\Environment.xml"
    Public Shared GOODS_CATALOG_FILE As String = "\Catalog.xml"
    Public Shared GOODS_DATA_FILE As String = "\Data.xml"
    Public Shared GOODS_MARKDATA_FILE As String = "\CheckData.xml"
    Public Shared LAUNCHER_FILE As String = "\Launcher.xml"
    Public Shared POSTIT_FILE As String = "\Postit.xml"
    Public Shared POSTIT_COLOR_FILE As String = "\PostitColor.xml"
    Public Shared BGM_PLAYLIST_FILE As String = "\BgmPlaylist.xml"

    Public Shared LISTVIEW_LAUNCHER As Integer = 0
    Public Shared LISTVIEW_BGM As Integer = 1

    Public Shared PASSWORD_TAG As String = "PASSWORD"
    Public Shared PASSWORD As String = "YOUR_PASSWORD_HERE"

    ''' <summary>
    ''' Builds the path by simple concatenation, so it has no trailing separator. It creates the
    ''' folder on first use so that later Load and Save calls have a directory to work in.
    ''' </summary>
    Public Shared Function GetAppPath() As String
        Dim strAppDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim path As String = strAppDataPath + APP_FOLDER
        If Not System.IO.Directory.Exists(path) Then
            System.IO.Directory.CreateDirectory(path)
        End If
        Return path
    End Function

    ''' <summary>
    ''' Any number other than the two grade codes falls back to "Standard", because the initial
    ''' value stays when no Case matches.
    ''' </summary>
    Public Shared Function ToGradeName(ByVal nGrade As Integer) As String
        Dim strGradeName As String = "Standard"
        Select Case nGrade
            Case GRADE_STANDARD
                strGradeName = "Standard"
            Case GRADE_PROFESSIONAL
                strGradeName = "Professional"
        End Select
        Return strGradeName
    End Function

    Public Shared Function SystemGrade() As Integer
        Dim xmlDoc As New XmlDocument()
        ' Clearing the resolver keeps Load from fetching external DTDs or entities that the file
        ' refers to.
        xmlDoc.XmlResolver = Nothing
        Dim strAppPath As String = GetAppPath()           '環境設定ファイルパス
        Dim strINIPath As String = strAppPath + ENVIRONMENT_FILE
        Dim strPWD As String = ""

        Dim rootElement As XmlElement = xmlDoc.CreateElement("DOC")
        If System.IO.File.Exists(strINIPath) Then
            xmlDoc.Load(strINIPath)
            If xmlDoc.DocumentElement IsNot Nothing Then rootElement = xmlDoc.DocumentElement
        Else
            ' On first run the new document gets a DOC root holding a PASSWORD element with an
            ' empty Value, which reads as the standard grade unless CorrectPassword is also empty.
            Dim xmldec As XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
            xmlDoc.AppendChild(xmldec)
            rootElement = xmlDoc.CreateElement("DOC")
            xmlDoc.AppendChild(rootElement)

            Dim elm As XmlElement = xmlDoc.CreateElement(PASSWORD_TAG)
            Dim attr As XmlAttribute = xmlDoc.CreateAttribute("Value")
            attr.Value = ""
            elm.Attributes.Append(attr)
            rootElement.AppendChild(elm)
        End If

        ' Repairs an existing file that lacks a PASSWORD element, so the lookup below finds at
        ' least one.
        Dim nList = xmlDoc.GetElementsByTagName(PASSWORD_TAG)
        If nList.Count = 0 Then
            Dim elm As XmlElement = xmlDoc.CreateElement(PASSWORD_TAG)
            Dim attr As XmlAttribute = xmlDoc.CreateAttribute("Value")
            attr.Value = ""
            elm.Attributes.Append(attr)
            rootElement.AppendChild(elm)
        End If

        ' Only the first PASSWORD element in document order is read. A missing Value attribute is
        ' added as empty, so the comparison then gives the standard grade.
        Dim passwordElm As XmlElement = CType(xmlDoc.GetElementsByTagName(PASSWORD_TAG)(0), XmlElement)
        If passwordElm.HasAttribute("Value") Then
            strPWD = passwordElm.Attributes("Value").Value
        Else
            Dim attr As XmlAttribute = xmlDoc.CreateAttribute("Value")
            attr.Value = ""
            passwordElm.Attributes.Append(attr)

            strPWD = ""
        End If

        Dim attrPWD As XmlAttribute = passwordElm.Attributes("Value")
        Dim pwd As String = CorrectPassword()

        ' The file is saved on every call, even when nothing changed, so any repair made above
        ' persists to disk.
        xmlDoc.Save(strINIPath)

        ' Only an exact match with the reordered password gives the professional grade.
        If strPWD = pwd Then
            Return GRADE_PROFESSIONAL
        End If
        Return GRADE_STANDARD
    End Function

    '-------------------------------------------------------------------------------
    ' v1から旧版v0からのアップグレードを可能にするため、SystemGradeで読み込んだ
    ' 旧版の正しいパスワード文字列を保存する。
    Public Shared Sub SaveUpgradedEnvironment()
        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        Dim strAppPath As String = GetAppPath()           '環境設定ファイルパス
        Dim strINIPath As String = strAppPath + ENVIRONMENT_FILE

        ' Nothing is created here. A missing file makes Load throw, and a missing PASSWORD element
        ' or Value attribute causes a null reference error, so SystemGrade must have run first.
        xmlDoc.Load(strINIPath)

        Dim nList = xmlDoc.GetElementsByTagName(PASSWORD_TAG)
        Dim passwordElm As XmlElement = CType(xmlDoc.GetElementsByTagName(PASSWORD_TAG)(0), XmlElement)
        passwordElm.Attributes("Value").Value = CorrectPassword()

        xmlDoc.Save(strINIPath)
    End Sub

    ''' <summary>
    ''' Reorders PASSWORD by taking the characters at even indexes first, then those at odd indexes:
    ''' "abcdef" becomes "acebdf".
    ''' </summary>
    Public Shared Function CorrectPassword() As String
        Dim pwd As String = PASSWORD
        Dim strResult As String = ""

        For i As Integer = 0 To pwd.Length - 1
            If i Mod 2 = 0 Then
                strResult += pwd.Substring(i, 1)
            End If
        Next

        For i As Integer = 0 To pwd.Length - 1
            If i Mod 2 = 1 Then
                strResult += pwd.Substring(i, 1)
            End If
        Next

        Return strResult
    End Function

End Class


Class PostitType
    Public Shared POSTIT_TEXT As Integer = 0
    Public Shared POSTIT_IMAGE As Integer = 1

    ''' <summary>
    ''' Set from POSTIT_IMAGE, so the valid post-it type codes run from 0 to 1.
    ''' </summary>
    Public Shared MAX_POSTIT_TYPE As Integer = POSTIT_IMAGE

End Class

''' <summary>
''' Consecutive tab codes from 0 through 6.
''' </summary>
Class TabType
    Public Shared TAB_VIEWER As Integer = 0
    Public Shared TAB_CATALOG As Integer = 1
    Public Shared TAB_BOOKMARK As Integer = 2
    Public Shared TAB_CLIPBOARD As Integer = 3
    Public Shared TAB_LAUNCHER As Integer = 4
    Public Shared TAB_POSTIT As Integer = 5
    Public Shared TAB_BGM As Integer = 6

End Class
