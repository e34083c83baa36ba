' Output record of 34 string columns, filled by Load and written by GetCsvString in this declared
' order.
Namespace Record.Rec003003
    Public Class DstData

        ''' <summary>
        ''' Taken from Load's furikaeShurui argument rather than a constant.
        ''' </summary>
        Public 振替種類 As String

        Public 請求先金融機関コード As String

        Public 請求先支店コード As String

        Public 請求先科目コード As String

        Public 請求先口座番号 As String

        Public 請求先名称_表示用 As String

        Public 振込先金融機関名_漢字 As String

        Public 振込先支店名_漢字 As String

        Public 預金者名 As String

        Public 登録引落金額 As String

        Public 顧客番号 As String

        ''' <summary>
        ''' グループID01 to グループID10 sit before 予備領域, 登録日 and 更新日, with グループID11 to グループID20 after them,
        ''' and GetCsvString follows the same split.
        ''' </summary>
        Public グループID01 As String

        Public グループID02 As String

        Public グループID03 As String

        Public グループID04 As String

        Public グループID05 As String

        Public グループID06 As String

        Public グループID07 As String

        Public グループID08 As String

        Public グループID09 As String

        Public グループID10 As String

        Public 予備領域 As String

        Public 登録日 As String

        Public 更新日 As String

        Public グループID11 As String

        Public グループID12 As String

        Public グループID13 As String

        Public グループID14 As String

        Public グループID15 As String

        Public グループID16 As String

        Public グループID17 As String

        Public グループID18 As String

        Public グループID19 As String

        Public グループID20 As String

    End Class
End Namespace
