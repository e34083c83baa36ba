' Converts an employee row of at least 12 columns into a 38-column quoted CSV line, using the same
' three calls as Rec003001: Load(SrcData), Load(DstData), then GetCsvString. It differs in several
' ways: it sets 振込種類 to "2", takes 社員番号 and 所属コード from the two employee codes, leaves the kana
' name uncut, and writes empty 予備領域1 and 予備領域2 where Rec003001 has fee fields.
Namespace Record.Rec003002
    Friend Module Extensions

        ''' <summary>
        ''' src(0) to src(11) map one to one in declared order, and fewer than 12 elements throws
        ''' IndexOutOfRangeException, leaving t partly filled.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As SrcData, src As String())
            t.金融機関コード = src(0)
            t.金融機関カナ名 = src(1)
            t.金融機関漢字名 = src(2)
            t.支店コード = src(3)
            t.支店カナ名 = src(4)
            t.支店漢字名 = src(5)
            t.預金種目 = src(6)
            t.口座番号 = src(7)
            t.従業員カナ名 = src(8)
            t.従業員漢字名 = src(9)
            t.従業員コード1 = src(10)
            t.従業員コード2 = src(11)
        End Sub

        ''' <summary>
        ''' Codes go through PadLeftB with "0"c at widths 4, 3 and 7, and names go through LeftB, so
        ''' these columns are built the same way as in Rec003001.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As DstData, src As SrcData)
            t.振込種類 = "2"
            t.取引先金融機関コード = src.金融機関コード.PadLeftB(4, "0"c)
            t.取引先店舗コード = src.支店コード.PadLeftB(3, "0"c)
            t.取引先預金種別コード = src.預金種目
            t.取引先口座番号 = src.口座番号.PadLeftB(7, "0"c)
            t.取引先登録名 = src.従業員漢字名.LeftB(60)
            t.振込先金融機関名_漢字 = src.金融機関漢字名.LeftB(30)
            t.振込先支店名_漢字 = src.支店漢字名.LeftB(30)
            ' The kana name is copied without LeftB, whereas Rec003001 cuts its kana name with
            ' LeftB(30).
            t.受取人名_カナ = src.従業員カナ名
            t.EDI情報区分 = "2"
            t.社員番号 = src.従業員コード1
            t.所属コード = src.従業員コード2
            t.予備領域 = ""
            t.登録日 = ""
            t.更新日 = ""
            ' 予備領域1 and 予備領域2 take the column places of Rec003001's fee fields but hold empty
            ' strings, while 登録支払金額 between them is "0".
            t.予備領域1 = ""
            t.登録支払金額 = "0"
            t.予備領域2 = ""
            t.グループID01 = "0"
            t.グループID02 = "0"
            t.グループID03 = "0"
            t.グループID04 = "0"
            t.グループID05 = "0"
            t.グループID06 = "0"
            t.グループID07 = "0"
            t.グループID08 = "0"
            t.グループID09 = "0"
            t.グループID10 = "0"
            t.グループID11 = "0"
            t.グループID12 = "0"
            t.グループID13 = "0"
            t.グループID14 = "0"
            t.グループID15 = "0"
            t.グループID16 = "0"
            t.グループID17 = "0"
            t.グループID18 = "0"
            t.グループID19 = "0"
            t.グループID20 = "0"
        End Sub

        ''' <summary>
        ''' Uses the same quoting as Rec003001, each value in double quotes and separated by ",".
        ''' The Append order fixes the columns, and Rec004002's Load reads them by index 0 to 37.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Function GetCsvString(ByVal t As DstData) As String
            Dim sb = New System.Text.StringBuilder
            sb.Append("""")
            sb.Append(t.振込種類).Append(""",""")
            sb.Append(t.取引先金融機関コード).Append(""",""")
            sb.Append(t.取引先店舗コード).Append(""",""")
            sb.Append(t.取引先預金種別コード).Append(""",""")
            sb.Append(t.取引先口座番号).Append(""",""")
            sb.Append(t.取引先登録名).Append(""",""")
            sb.Append(t.振込先金融機関名_漢字).Append(""",""")
            sb.Append(t.振込先支店名_漢字).Append(""",""")
            sb.Append(t.受取人名_カナ).Append(""",""")
            sb.Append(t.EDI情報区分).Append(""",""")
            sb.Append(t.社員番号).Append(""",""")
            sb.Append(t.所属コード).Append(""",""")
            sb.Append(t.予備領域).Append(""",""")
            sb.Append(t.登録日).Append(""",""")
            sb.Append(t.更新日).Append(""",""")
            sb.Append(t.予備領域1).Append(""",""")
            sb.Append(t.登録支払金額).Append(""",""")
            sb.Append(t.予備領域2).Append(""",""")
            sb.Append(t.グループID01).Append(""",""")
            sb.Append(t.グループID02).Append(""",""")
            sb.Append(t.グループID03).Append(""",""")
            sb.Append(t.グループID04).Append(""",""")
            sb.Append(t.グループID05).Append(""",""")
            sb.Append(t.グループID06).Append(""",""")
            sb.Append(t.グループID07).Append(""",""")
            sb.Append(t.グループID08).Append(""",""")
            sb.Append(t.グループID09).Append(""",""")
            sb.Append(t.グループID10).Append(""",""")
            sb.Append(t.グループID11).Append(""",""")
            sb.Append(t.グループID12).Append(""",""")
            sb.Append(t.グループID13).Append(""",""")
            sb.Append(t.グループID14).Append(""",""")
            sb.Append(t.グループID15).Append(""",""")
            sb.Append(t.グループID16).Append(""",""")
            sb.Append(t.グループID17).Append(""",""")
            sb.Append(t.グループID18).Append(""",""")
            sb.Append(t.グループID19).Append(""",""")
            sb.Append(t.グループID20).Append("""")
            Return sb.ToString
        End Function

    End Module
End Namespace
