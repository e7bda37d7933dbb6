Imports System.Linq
Imports System.Reflection
Imports System.Text

' Shared test helpers: a clean per-user folder and settings, access to the form's private members,
' answering modal windows, and writing media files.
Friend Module Helpers

    Public ReadOnly Property Settings As Global.BPFrame.My.MySettings
        Get
            Return Global.BPFrame.My.MySettings.Default
        End Get
    End Property

    ' Starts as on a first start: default settings and an empty per-user folder.
    Public Sub ResetApp()
        For Each strFile As String In Directory.GetFiles(BPFrame.SystemConst.GetAppPath())
            File.Delete(strFile)
        Next
        Settings.Reset()
    End Sub

    ' The vendor server stand-in's goods file for this test run; SetStock changes a goods's stock there.
    Public Sub SetStock(ByVal strGoodsID As String, ByVal strStockStatus As String)
        Dim strFile As String = Environment.GetEnvironmentVariable("GOODS_FILE")
        Dim goods As New XmlDocument()
        goods.Load(strFile)
        CType(goods.SelectSingleNode("//Goods[@GoodsID='" + strGoodsID + "']"), XmlElement).SetAttribute("StockStatus", strStockStatus)
        goods.Save(strFile)
    End Sub

    ' Writes the goods list the catalog shows (Data.xml), as the options dialog saves it.
    Public Sub WriteGoodsData(ByVal ParamArray goods()() As String)
        Dim xmlDoc As New XmlDocument()
        Dim root As XmlElement = xmlDoc.AppendChild(xmlDoc.CreateElement("DOC"))
        For Each item() As String In goods
            Dim elm As XmlElement = root.AppendChild(xmlDoc.CreateElement("Goods"))
            elm.SetAttribute("GoodsID", item(0))
            elm.SetAttribute("ImageCode", item(1))
            elm.SetAttribute("GoodsName", item(2))
            elm.SetAttribute("MiniPrice", item(3))
            elm.SetAttribute("StockStatus", "0")
        Next
        xmlDoc.Save(BPFrame.SystemConst.GetAppPath() + "/Data.xml")
    End Sub

    Public Function NewFolder() As String
        Dim strPath As String = Path.Combine(Path.GetTempPath(), "bpframe-" + Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    Public Function ShowMain() As BPFrame.frmBPFrame
        Dim frm As New BPFrame.frmBPFrame()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Public Function GetField(ByVal obj As Object, ByVal strName As String) As Object
        Return obj.GetType().GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    Public Sub SetField(ByVal obj As Object, ByVal strName As String, ByVal value As Object)
        obj.GetType().GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(obj, value)
    End Sub

    Public Function CallPrivate(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args() As Object) As Object
        Dim method As MethodInfo = obj.GetType().GetMethods(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance) _
            .First(Function(m) m.Name = strName AndAlso m.GetParameters().Length = args.Length)
        Return method.Invoke(obj, args)
    End Function

    ' Runs act on the next window that opens (a message box or a dialog), inside its modal loop.
    Public Sub OnNextWindow(ByVal act As Action(Of Form))
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim frm As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not known.Contains(f))
                                 If frm Is Nothing Then Return
                                 tmr.Stop()
                                 act(frm)
                             End Sub
        tmr.Start()
    End Sub

    ' Closes the next message box, adding its caption to the list.
    Public Sub CloseNextMessage(ByVal captions As List(Of String))
        OnNextWindow(Sub(f)
                         captions.Add(f.Text)
                         f.Close()
                     End Sub)
    End Sub

    ' A 16x16 PNG of one colour.
    Public Sub WriteImage(ByVal strPath As String, ByVal color As Color)
        Using bmp As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(color)
            End Using
            bmp.Save(strPath, Imaging.ImageFormat.Png)
        End Using
    End Sub

    ' An MPEG-1 Layer III file, 128 kbit/s at 44.1 kHz, of silent frames lasting just over the
    ' given seconds, with ID3v2.3 text frames (frame ID to text) when any are given.
    Public Sub WriteMp3(ByVal strPath As String, ByVal nSeconds As Integer, ByVal tags As Dictionary(Of String, String))
        Dim frames As New MemoryStream()
        For Each tag As KeyValuePair(Of String, String) In tags
            Dim text As Byte() = Encoding.GetEncoding("ISO-8859-1").GetBytes(tag.Value)
            frames.Write(Encoding.ASCII.GetBytes(tag.Key), 0, 4)
            frames.Write(BigEndian(text.Length + 1), 0, 4)
            frames.Write(New Byte() {0, 0, 0}, 0, 3)
            frames.Write(text, 0, text.Length)
        Next
        Using w As New BinaryWriter(File.Create(strPath))
            If frames.Length > 0 Then
                Dim size As Integer = CInt(frames.Length)
                w.Write(Encoding.ASCII.GetBytes("ID3"))
                w.Write(New Byte() {3, 0, 0, CByte((size >> 21) And 127), CByte((size >> 14) And 127), CByte((size >> 7) And 127), CByte(size And 127)})
                w.Write(frames.ToArray())
            End If
            For i As Integer = 0 To nSeconds * 16000 \ 417
                w.Write(New Byte() {&HFF, &HFB, &H90, 0})
                w.Write(New Byte(412) {})
            Next
        End Using
    End Sub

    ' A silent 8 kHz, 8-bit mono WAV file of the given seconds.
    Public Sub WriteWav(ByVal strPath As String, ByVal nSeconds As Integer)
        Dim nData As Integer = 8000 * nSeconds
        Using w As New BinaryWriter(File.Create(strPath))
            w.Write(Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + nData) : w.Write(Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(Encoding.ASCII.GetBytes("data")) : w.Write(nData) : w.Write(Enumerable.Repeat(CByte(128), nData).ToArray())
        End Using
    End Sub

    Private Function BigEndian(ByVal n As Integer) As Byte()
        Return New Byte() {CByte(n >> 24), CByte((n >> 16) And 255), CByte((n >> 8) And 255), CByte(n And 255)}
    End Function

End Module
