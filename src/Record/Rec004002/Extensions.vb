' Reads a 38-column row in the column order of Rec003002's CSV output and maps it back to the
' 12-column employee layout, written unquoted. Load(SrcData), Load(DstData) and GetCsvString run
' in that order, and unlike Rec004001 no field value is checked.
Namespace Record.Rec004002
    Friend Module Extensions

        ''' <summary>
        ''' Columns map one to one by index 0 to 37, and fewer than 38 elements throws
        ''' IndexOutOfRangeException, leaving t partly filled.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As SrcData, src As String())
            t.振込種類 = src(0)
            t.取引先金融機関コード = src(1)
            t.取引先店舗コード = src(2)
            t.取引先預金種別コード = src(3)
            t.取引先口座番号 = src(4)
            t.取引先登録名 = src(5)
            t.振込先金融機関名_漢字 = src(6)
            t.振込先支店名_漢字 = src(7)
            t.受取人名_カナ = src(8)
            t.EDI情報区分 = src(9)
            t.社員番号 = src(10)
            t.所属コード = src(11)
            t.予備領域 = src(12)
            t.登録日 = src(13)
            t.更新日 = src(14)
            t.予備領域1 = src(15)
            t.登録支払金額 = src(16)
            t.予備領域2 = src(17)
            t.グループID01 = src(18)
            t.グループID02 = src(19)
            t.グループID03 = src(20)
            t.グループID04 = src(21)
            t.グループID05 = src(22)
            t.グループID06 = src(23)
            t.グループID07 = src(24)
            t.グループID08 = src(25)
            t.グループID09 = src(26)
            t.グループID10 = src(27)
            t.グループID11 = src(28)
            t.グループID12 = src(29)
            t.グループID13 = src(30)
            t.グループID14 = src(31)
            t.グループID15 = src(32)
            t.グループID16 = src(33)
            t.グループID17 = src(34)
            t.グループID18 = src(35)
            t.グループID19 = src(36)
            t.グループID20 = src(37)
        End Sub

        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As DstData, src As SrcData)
            t.金融機関コード = src.取引先金融機関コード
            ' Kana bank and branch names are empty strings, as SrcData carries only kanji names
            ' for them.
            t.金融機関カナ名 = ""
            t.金融機関漢字名 = src.振込先金融機関名_漢字
            t.支店コード = src.取引先店舗コード
            t.支店カナ名 = ""
            t.支店漢字名 = src.振込先支店名_漢字
            t.預金種目 = src.取引先預金種別コード
            t.口座番号 = src.取引先口座番号
            t.従業員カナ名 = src.受取人名_カナ
            t.従業員漢字名 = src.取引先登録名
            ' 社員番号 and 所属コード go back into the two employee codes unchanged, with no check on
            ' EDI情報区分.
            t.従業員コード1 = src.社員番号
            t.従業員コード2 = src.所属コード
        End Sub

        ''' <summary>
        ''' Twelve values are joined by plain commas with no quotes, the last one without a trailing
        ''' comma.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Function GetCsvString(ByVal t As DstData) As String
            Dim sb = New System.Text.StringBuilder
            sb.Append(t.金融機関コード).Append(",")
            sb.Append(t.金融機関カナ名).Append(",")
            sb.Append(t.金融機関漢字名).Append(",")
            sb.Append(t.支店コード).Append(",")
            sb.Append(t.支店カナ名).Append(",")
            sb.Append(t.支店漢字名).Append(",")
            sb.Append(t.預金種目).Append(",")
            sb.Append(t.口座番号).Append(",")
            sb.Append(t.従業員カナ名).Append(",")
            sb.Append(t.従業員漢字名).Append(",")
            sb.Append(t.従業員コード1).Append(",")
            sb.Append(t.従業員コード2)
            Return sb.ToString
        End Function

    End Module

End Namespace
