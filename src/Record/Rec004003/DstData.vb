' Holds one output row of the 004003 conversion as thirteen string fields, which GetCsvString
' writes in declaration order.
Namespace Record.Rec004003
  Public Class DstData
    Public 委託者コード As String
    Public 金融機関コード As String
    Public 金融機関カナ名 As String
    Public 金融機関漢字名 As String
    Public 支店コード As String
    Public 支店カナ名 As String
    Public 支店漢字名 As String
    Public 預金種目 As String
    Public 口座番号 As String
    Public 支払人カナ名 As String
    Public 支払人漢字名 As String
    Public 支払人コード As String
    Public メモ As String
  End Class
End Namespace
