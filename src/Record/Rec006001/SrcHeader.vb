' Holds the ten 006001 header fields, which are copied into each output row built with a detail
' record.
Namespace Record.Rec006001
  Public Class SrcHeader
    Public データ区分 As String
    Public 委託者コード As String
    Public 委託者名 As String
    Public 引落指定日 As String
    Public 請求元金融機関コード As String
    Public 請求元支店コード As String
    Public 請求元入金科目 As String
    Public 請求元口座番号 As String
    Public 請求元カナ金融機関名 As String
    Public 請求元カナ支店名 As String
  End Class
End Namespace
