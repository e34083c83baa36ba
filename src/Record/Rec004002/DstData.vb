' Output record of 12 string fields, the same set as Rec003002's SrcData, written comma-separated
' by GetCsvString in declared order.
Namespace Record.Rec004002
    Public Class DstData

        Public 金融機関コード As String

        Public 金融機関カナ名 As String

        Public 金融機関漢字名 As String

        Public 支店コード As String

        Public 支店カナ名 As String

        Public 支店漢字名 As String

        Public 預金種目 As String

        Public 口座番号 As String

        Public 従業員カナ名 As String

        Public 従業員漢字名 As String

        Public 従業員コード1 As String

        Public 従業員コード2 As String

    End Class
End Namespace
