' Input row of 38 string fields in the same order as the columns Rec003001's GetCsvString writes,
' filled by Load from src(0) through src(37). Load(DstData) reads the bank, branch and account
' codes, the names, EDI情報区分 with the two EDI codes, and 先方負担手数料適用区分.
Namespace Record.Rec004001
    Public Class SrcData

        Public 振込種類 As String

        Public 取引先金融機関コード As String

        Public 取引先店舗コード As String

        Public 取引先預金種別コード As String

        Public 取引先口座番号 As String

        Public 取引先登録名 As String

        Public 振込先金融機関名_漢字 As String

        Public 振込先支店名_漢字 As String

        Public 受取人名_カナ As String

        ''' <summary>
        ''' Must be "2" for the two EDI codes below to reach the output.
        ''' </summary>
        Public EDI情報区分 As String

        Public EDI1顧客コード1 As String

        Public EDI2顧客コード2 As String

        Public 予備領域 As String

        Public 登録日 As String

        Public 更新日 As String

        Public 先方負担手数料適用区分 As String

        Public 登録支払金額 As String

        Public 個別登録先方負担手数料 As String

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
