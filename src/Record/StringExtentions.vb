' Supplies string helpers that measure text in Shift_JIS bytes, where a full-width character
' counts as two, for building fixed-width fields. LenB is the base measure. LeftB cuts to a byte
' count, and RightB reuses LeftB on the reversed string. PadLeftB and PadRightB pad up to a byte
' width but never trim. ToKingaku formats an amount as a yen figure and right-aligns it through
' PadLeftB. All of them share one Shift_JIS Encoding instance.
Option Strict Off

Imports System.Runtime.CompilerServices

Namespace Record
  Public Module StringExtentions

    ''' <summary>
    ''' Shift_JISエンコーディング
    ''' </summary>
    Private EncSJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

    ''' <summary>
    ''' バイト数を取得する
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function LenB(ByVal s As String) As Integer
      ' Nothing and the empty string both count as zero bytes, which lets the padding helpers
      ' accept Nothing.
      If String.IsNullOrEmpty(s) Then
        Return 0
      End If
      Return EncSJIS.GetByteCount(s)
    End Function

    ''' <summary>
    ''' バイト数で対象文字列の左側一定バイト数を抽出します。
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="len"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function LeftB(ByVal s As String, ByVal len As Integer) As String
      Return LeftB(s, len, " "c)
    End Function

    ''' <summary>
    ''' バイト数で対象文字列の左側一定バイト数を抽出します。
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="len"></param>
    ''' <param name="paddingChar"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function LeftB(ByVal s As String, ByVal len As Integer, ByVal paddingChar As Char) As String
      If s Is Nothing Then
        Return Nothing
      ElseIf s.Length = LenB(s) Then
        ' When the byte count equals the character count, every character is single-byte, so
        ' cutting by characters gives the same result.
        Return Left(s, len)
      Else

        Dim c_arr As Char() = s.ToArray()
        Dim pos As Integer = 0
        Dim sb As New System.Text.StringBuilder()

        Dim c As Char
        For Each c In c_arr
          ' The loop ends once the bytes taken reach the limit.
          If (len <= pos) Then
            Exit For
          End If

          Dim l As Integer = LenB(c.ToString())
          ' A two-byte character that would cross the limit is replaced by one padding character.
          ' For example, LeftB("aあい", 4) takes 'a' (1 byte) and 'あ' (3 bytes so far); 'い' would
          ' reach 5 bytes, so the result is 'aあ ' at exactly 4 bytes.
          If (l = 2 AndAlso len < pos + l) Then
            sb.Append(paddingChar)
            Exit For
          End If

          sb.Append(c)
          pos += l
        Next

        Return sb.ToString()
      End If
    End Function

    ''' <summary>
    ''' バイト数で対象文字列の右側一定バイト数を抽出します。
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="len"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function RightB(ByVal s As String, ByVal len As Integer) As String
      Return RightB(s, len, " "c)
    End Function

    ''' <summary>
    ''' バイト数で対象文字列の右側一定バイト数を抽出します。
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="len"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function RightB(ByVal s As String, ByVal len As Integer, ByVal paddingChar As Char) As String
      If s Is Nothing Then
        Return Nothing
      Else
        ' Reversing, cutting from the left and reversing back keeps the last len bytes. Any
        ' padding character therefore lands at the front.
        Return StrReverse(LeftB(StrReverse(s), len, paddingChar))
      End If
    End Function

    ''' <summary>
    ''' バイト数で対象文字列のパディングを行います。
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="totalWidth"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function PadLeftB(ByVal s As String, ByVal totalWidth As Integer) As String
      Return PadLeftB(s, totalWidth, " "c)
    End Function

    ''' <summary>
    ''' バイト数で対象文字列のパディングを行います。
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="totalWidth"></param>
    ''' <param name="paddingChar"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function PadLeftB(ByVal s As String, ByVal totalWidth As Integer, ByVal paddingChar As Char) As String
      ' Width is counted in bytes, so PadLeftB("あ", 4, "0"c) adds two zeros and gives '00あ'. A
      ' string already at or beyond the width comes back unchanged, not cut.
      Dim padSize As Integer = totalWidth - LenB(s)
      If padSize = 0 Then
        Return s
      ElseIf padSize < 0 Then
        Return s
      Else
        Return String.Format("{0}{1}", StrDup(padSize, paddingChar), s)
      End If
    End Function

    ''' <summary>
    ''' バイト数で対象文字列のパディングを行います。
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="totalWidth"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function PadRightB(ByVal s As String, ByVal totalWidth As Integer) As String
      Return PadRightB(s, totalWidth, " "c)
    End Function

    ''' <summary>
    ''' バイト数で対象文字列のパディングを行います。
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="totalWidth"></param>
    ''' <param name="paddingChar"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function PadRightB(ByVal s As String, ByVal totalWidth As Integer, ByVal paddingChar As Char) As String
      ' The same rule applies on the right: 'ab' padded to width 5 becomes 'ab' followed by three
      ' spaces.
      Dim padSize As Integer = totalWidth - LenB(s)
      If padSize = 0 Then
        Return s
      ElseIf padSize < 0 Then
        Return s
      Else
        Return String.Format("{0}{1}", s, StrDup(padSize, paddingChar))
      End If
    End Function

    <Extension()>
    Public Function ToKingaku(ByVal s As String, ByVal totalWidth As Integer) As String
      If String.IsNullOrEmpty(s) Then
        ' Nothing or an empty string gives totalWidth spaces, so the column width is kept.
        Return StrDup(totalWidth, " "c)
      Else
        ' Commas and backslash currency marks are stripped, so an already formatted value such as
        ' '\1,234' parses again.
        Dim plain = s.Replace(",", "").Replace("\", "")
        Dim amount As Decimal = 0
        ' Parsing follows the current culture. Any text that is not a number raises a general
        ' Exception instead of returning a value.
        If Not Decimal.TryParse(plain, amount) Then
          Throw New Exception("金額として認識できない文字が設定されています。")
        End If
        ' Grouping is added and any fraction is rounded away, so '1234567' becomes '\1,234,567',
        ' which is 10 bytes.
        Dim yen = "\" & amount.ToString("#,##0")
        ' A figure as wide as totalWidth or wider is returned whole. Otherwise it is right-aligned
        ' with spaces, so width 12 puts two spaces before '\1,234,567'.
        If totalWidth <= LenB(yen) Then
          Return yen
        Else
          Return PadLeftB(yen, totalWidth)
        End If
      End If
    End Function

  End Module
End Namespace
