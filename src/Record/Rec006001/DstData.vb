' Holds one 006001 output row that combines the header fields with a single detail record.
' GetCsvString writes its 24 string fields in declaration order.
Namespace Record.Rec006001
  Public Class DstData
    Public データ区分1 As String
    Public 種別コード As String
    Public コード区分 As String
    Public 委託者コード As String
    Public 委託者名 As String
    Public 引落日 As String
    Public 取引銀行番号 As String
    Public 取引銀行名 As String
    Public 取引支店番号 As String
    Public 取引支店名 As String
    Public 預金種目1 As String
    Public 口座番号1 As String
    ''' <summary>
    ''' データ区分1 comes from the header and this one from the detail record.
    ''' </summary>
    Public データ区分2 As String
    Public 引落銀行番号 As String
    Public 引落銀行名 As String
    Public 引落支店番号 As String
    Public 引落支店名 As String
    Public 預金種目2 As String
    Public 口座番号2 As String
    Public 預金者名 As String
    Public 引落金額 As String
    Public 新規コード As String
    Public 顧客番号 As String
    Public 振替結果コード As String
  End Class
End Namespace
