' Helpers for launcher data kept as XML. They find a child element by its Path attribute, fill a
' ComboBox with the distinct category values taken from Atr1 to Atr5 of each child, and start a
' program with an optional quoted argument. SearchTargetNode and MakeLauncherCategory both walk
' only the direct children of the element they are given.
Imports System.Xml

Friend Class LauncherFunc
#Region "CommonFunc"
    ''' <summary>
    ''' Returns the first direct child whose Path equals strKey, or Nothing. No return type is
    ''' declared, so callers receive an Object. Every child is cast to XmlElement, so every child
    ''' must be an element.
    ''' </summary>
    Public Shared Function SearchTargetNode(ByVal xmlElmParent As XmlElement, ByVal strKey As String)
        For Each xmlElm As XmlElement In xmlElmParent.ChildNodes
            Dim key As String = xmlElm.GetAttribute("Path")
            If key = strKey Then Return xmlElm
        Next
        Return Nothing
    End Function

    Public Shared Function MakeLauncherCategory(ByVal cbx As ComboBox, ByVal xmlElmRoot As XmlElement, ByVal atrKey As String) As Boolean
        Dim keyTable As Dictionary(Of String, String)
        Dim key As String

        Try
            ' Seeded with an empty entry and "[Always]" so these two choices appear even when no
            ' child uses them. Dictionary keys drop repeats across all five attributes.
            keyTable = New Dictionary(Of String, String)
            keyTable.Add("", "")
            keyTable.Add("[Always]", "[Always]")
            ' The element variable is late bound. Attribute values that are empty or
            ' whitespace-only are skipped, and a missing attribute reads as empty text.
            For Each elm In xmlElmRoot.ChildNodes
                key = elm.GetAttribute("Atr1")
                If Not keyTable.ContainsKey(key) AndAlso (key.Trim.Length > 0) Then keyTable.Add(key, key)

                key = elm.GetAttribute("Atr2")
                If Not keyTable.ContainsKey(key) AndAlso (key.Trim.Length > 0) Then keyTable.Add(key, key)

                key = elm.GetAttribute("Atr3")
                If Not keyTable.ContainsKey(key) AndAlso (key.Trim.Length > 0) Then keyTable.Add(key, key)

                key = elm.GetAttribute("Atr4")
                If Not keyTable.ContainsKey(key) AndAlso (key.Trim.Length > 0) Then keyTable.Add(key, key)

                key = elm.GetAttribute("Atr5")
                If Not keyTable.ContainsKey(key) AndAlso (key.Trim.Length > 0) Then keyTable.Add(key, key)
            Next

            cbx.Items.Clear()
            Dim idx As Integer
            For Each key In keyTable.Values
                idx = cbx.Items.Add(key)
                ' The entry equal to atrKey becomes selected. A blank atrKey leaves nothing
                ' selected after the Clear above.
                If atrKey.Trim.Length > 0 AndAlso atrKey = key Then cbx.SelectedIndex = idx
            Next
        Catch ex As Exception
            ' Any failure, such as a child that is not an element, returns False, and the ComboBox
            ' may then be left partly filled.
            Return False
        End Try
        Return True
    End Function

    Public Shared Sub LaunchProgram(ByVal strProgramPath As String, ByVal strArguments As String)
        Dim psi As New System.Diagnostics.ProcessStartInfo()

        psi.FileName = strProgramPath
        If strArguments.Length > 0 Then
            ' The whole argument string is wrapped in double quotes so that it reaches the program
            ' as one argument even if it contains spaces; for example, C:\My File.txt becomes
            ' "C:\My File.txt".
            psi.Arguments = """" + strArguments + """"
        Else
            psi.Arguments = ""
        End If

        Try
            System.Diagnostics.Process.Start(psi)
        Catch ex As Exception
            ' Start failures, such as a missing program file, are shown in a message box instead
            ' of being passed to the caller.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "プログラム実行エラー")
        End Try
    End Sub
#End Region
End Class
