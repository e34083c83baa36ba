' Holds the data kind plus six count and amount totals from the 006001 trailer.
Namespace Record.Rec006001
  Public Class SrcTrailer
    Public データ区分 As String
    Public 合計件数 As String
    Public 合計金額 As String
    Public 振替済件数 As String
    Public 振替済金額 As String
    Public 振替不能件数 As String
    Public 振替不能金額 As String
  End Class
End Namespace
