' Holds one 006001 detail record as twelve strings, declared in the index order 0 to 11 that Load
' reads.
Namespace Record.Rec006001
  Public Class SrcData
    Public データ区分 As String
    Public 請求先金融機関コード As String
    Public 請求先支店コード As String
    Public 請求先科目 As String
    Public 請求先口座番号 As String
    Public 請求先カナ金融機関名 As String
    Public 請求先カナ支店名 As String
    Public 預金者名 As String
    Public 引落金額 As String
    Public 新規コード As String
    Public 顧客番号 As String
    Public 振替結果コード As String
  End Class
End Namespace
