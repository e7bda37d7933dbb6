' Converts colors between RGB parts and six-digit uppercase hex text such as FF8000. The two
' ColorToHex overloads build the same string, one from separate integers and one from a Color, and
' HexToColor parses that string back into a Color.
Imports System.Drawing

Friend Class CommonFunc
    Public Shared Function ColorToHex(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer) As String
        Dim strHex As String = ""
        Dim tmp As String

        ' Adding two zeros in front and keeping the last two characters pads each part to two
        ' digits: 10 gives "00A" and then "0A", while values above 255 lose their high digits.
        tmp = "00" + Hex(R)
        strHex += tmp.Substring(tmp.Length - 2, 2)
        tmp = "00" + Hex(G)
        strHex += tmp.Substring(tmp.Length - 2, 2)
        tmp = "00" + Hex(B)
        strHex += tmp.Substring(tmp.Length - 2, 2)
        Return strHex
    End Function

    Public Shared Function ColorToHex(ByVal rgb As Color) As String
        Dim strHex As String = ""
        Dim tmp As String

        tmp = "00" + Hex(rgb.R)
        strHex += tmp.Substring(tmp.Length - 2, 2)
        tmp = "00" + Hex(rgb.G)
        strHex += tmp.Substring(tmp.Length - 2, 2)
        tmp = "00" + Hex(rgb.B)
        strHex += tmp.Substring(tmp.Length - 2, 2)
        Return strHex
    End Function

    Public Shared Function HexToColor(ByVal hexColor As String) As Color
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer

        ' Expects at least six hex digits with no leading '#'; shorter text or a non-hex pair
        ' makes Substring or Convert throw.
        R = Convert.ToInt16(hexColor.Substring(0, 2), 16)
        G = Convert.ToInt16(hexColor.Substring(2, 2), 16)
        B = Convert.ToInt16(hexColor.Substring(4, 2), 16)

        Return Color.FromArgb(R, G, B)
    End Function


End Class
