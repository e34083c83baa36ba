' Output record of 14 string fields, the same set as Rec003001's SrcData, written unquoted and
' comma-separated by GetCsvString in declared order.
Namespace Record.Rec004001
    Public Class DstData

        Public 金融機関コード As String

        Public 金融機関カナ名 As String

        Public 金融機関漢字名 As String

        Public 支店コード As String

        Public 支店カナ名 As String

        Public 支店漢字名 As String

        Public 預金種目 As String

        Public 口座番号 As String

        Public 受取人カナ名 As String

        Public 受取人漢字名 As String

        Public 顧客コード1 As String

        Public 顧客コード2 As String

        Public 振込指定区分 As String

        Public 手数料区分 As String

    End Class
End Namespace
