' Converts a row of at least 13 columns into a 34-column quoted CSV line. Load(SrcData) copies the
' columns by position, Load(DstData) maps them using a caller-given 振替種類, and GetCsvString writes
' them. Unlike Rec003001, the codes are copied without PadLeftB, and the column order splits the
' group IDs around the date fields.
Namespace Record.Rec003003
    Friend Module Extensions

        ''' <summary>
        ''' Column 0 is 委託者コード, so the institution fields start at src(1), one place later than in
        ''' Rec003001, and fewer than 13 elements throws IndexOutOfRangeException.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As SrcData, src As String())
            t.委託者コード = src(0)
            t.金融機関コード = src(1)
            t.金融機関カナ名 = src(2)
            t.金融機関漢字名 = src(3)
            t.支店コード = src(4)
            t.支店カナ名 = src(5)
            t.支店漢字名 = src(6)
            t.預金種目 = src(7)
            t.口座番号 = src(8)
            t.支払人カナ名 = src(9)
            t.支払人漢字名 = src(10)
            t.支払人コード = src(11)
            t.メモ = src(12)
        End Sub

        ''' <summary>
        ''' furikaeShurui is copied as given into the first column; the other fixed values are "0"
        ''' for the amount and every group ID, and "" for 予備領域, 登録日 and 更新日.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As DstData, src As SrcData, furikaeShurui As String)
            t.振替種類 = furikaeShurui
            ' Institution, branch, subject and account codes pass through unpadded, so their width
            ' is whatever the input row held.
            t.請求先金融機関コード = src.金融機関コード
            t.請求先支店コード = src.支店コード
            t.請求先科目コード = src.預金種目
            t.請求先口座番号 = src.口座番号
            ' The display name and the two kanji names go through LeftB at 60 and 30, while 預金者名
            ' takes the kana name uncut.
            t.請求先名称_表示用 = src.支払人漢字名.LeftB(60)
            t.振込先金融機関名_漢字 = src.金融機関漢字名.LeftB(30)
            t.振込先支店名_漢字 = src.支店漢字名.LeftB(30)
            t.預金者名 = src.支払人カナ名
            t.登録引落金額 = "0"
            t.顧客番号 = src.支払人コード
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
            t.予備領域 = ""
            t.登録日 = ""
            t.更新日 = ""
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
        ''' Each value is double-quoted and separated by ",". The Append order fixes the columns, so
        ''' グループID11 lands right after 更新日 as the 25th column.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Function GetCsvString(ByVal t As DstData) As String
            Dim sb = New System.Text.StringBuilder
            sb.Append("""")
            sb.Append(t.振替種類).Append(""",""")
            sb.Append(t.請求先金融機関コード).Append(""",""")
            sb.Append(t.請求先支店コード).Append(""",""")
            sb.Append(t.請求先科目コード).Append(""",""")
            sb.Append(t.請求先口座番号).Append(""",""")
            sb.Append(t.請求先名称_表示用).Append(""",""")
            sb.Append(t.振込先金融機関名_漢字).Append(""",""")
            sb.Append(t.振込先支店名_漢字).Append(""",""")
            sb.Append(t.預金者名).Append(""",""")
            sb.Append(t.登録引落金額).Append(""",""")
            sb.Append(t.顧客番号).Append(""",""")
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
            sb.Append(t.予備領域).Append(""",""")
            sb.Append(t.登録日).Append(""",""")
            sb.Append(t.更新日).Append(""",""")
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
