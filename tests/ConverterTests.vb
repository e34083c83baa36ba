Imports Xunit
Imports BrimeNix.Tests.Conversion

''' <summary>
''' One conversion per pattern the main window offers: a small file of the source layout with more
''' than one record, converted to its exact old or new layout.
''' </summary>
Public Class ConverterTests

    ''' <summary>
    ''' Every pattern test ends here: no rejected records, output equal line by line to the expected
    ''' list, and the log's summary line reporting zero errors with the exact spacing the converter
    ''' writes.
    ''' </summary>
    Private Shared Sub AssertConverted(ByVal c As Conversion, ParamArray expected() As String)
        Assert.Equal(0, c.Errors)
        Assert.Equal(expected, c.Output)
        Assert.Contains("変換エラーレコード数     : 0", c.Log)
    End Sub

    <Fact>
    Public Sub Conv001001_ZenginStatementNewToOld()
        ' The source holds a header (1), two details (2), a trailer (8) and an end record (9);
        ' only the header and details reach the output.
        Dim c = New Conversion(
            "1,03,0,20130520,20130501,20130520,5,ﾐﾂﾋﾞｼ,12,ﾎﾝﾃﾝ,,1,1234567,ﾔﾏﾀﾞ ﾀﾛｳ,1,1,52000,",
            "2,1,20130510,20130510,1,11,1500,0,,,,,,42,ﾀﾅｶ,ﾐｽﾞﾎ,ｼﾌﾞﾔ,ｷﾕｳﾖ,EDI1,",
            "2,2,20130515,20130515,2,10,300,0,,,,,,,,,,ﾃﾞﾝｷ,,",
            "8,1,1500,1,300,0,53200,2,",
            "9,4,1,").Run(New Conv001001)
        ' The header as it comes out: the empty eleventh field is dropped, bank 5 becomes 0005,
        ' branch 12 becomes 012, account 1234567 becomes 0001234567 and the balance 52000 widens
        ' to 14 digits.
        Dim head = "1,03,0,20130520,20130501,20130520,0005,ﾐﾂﾋﾞｼ,012,ﾎﾝﾃﾝ,1,0001234567,ﾔﾏﾀﾞ ﾀﾛｳ,1,1,00000000052000,"
        ' A title row comes first, then one line per detail with the whole header repeated in
        ' front; amounts widen to 12 digits, empty dates to 000000, requester code 42 to 10
        ' digits, and the trailing empty field is dropped.
        AssertConverted(c,
            "ﾃﾞｰﾀ区分,種別ｺｰﾄﾞ,ｺｰﾄﾞ区分,作成日,勘定日(自),勘定日(至),銀行ｺｰﾄﾞ,銀行名,支店ｺｰﾄﾞ,支店名,預金種目,口座番号,口座名,貸越区分,通帳・証書区分,取引前残高,ﾃﾞｰﾀ区分,照会番号,勘定日,預入・払出日,入払区分,取引区分,取引金額,うち他店券金額,交換呈示日,不渡返還日,手形・小切手区分,手形・小切手番号,僚店番号,振込依頼人ｺｰﾄﾞ,振込依頼人名または契約者番号,仕向銀行名,仕向店名,摘要内容,EDI情報",
            head & "2,1,20130510,20130510,1,11,000000001500,000000000000,000000,000000,0,0000000,000,0000000042,ﾀﾅｶ,ﾐｽﾞﾎ,ｼﾌﾞﾔ,ｷﾕｳﾖ,EDI1",
            head & "2,2,20130515,20130515,2,10,000000000300,000000000000,000000,000000,0,0000000,000,0000000000,,,,ﾃﾞﾝｷ,")
    End Sub

    <Fact>
    Public Sub Conv001002_AnserStatementNewToOld()
        ' Fixing SystemDate makes the header's second field the known 20130601.
        Dim conv As New Conv001002 With {.SystemDate = #6/1/2013#}
        Dim c = New Conversion(
            "照会口座,番号,勘定日,（起算日）,出金金額（円）,入金金額（円）,小切手区分,残高（円）,取引区分,明細区分,金融機関名,支店名,摘要",
            "本店(001) 普通 1234567,1,2013/05/20,2013/05/18,1500,,,1234567,振込,,,,ﾃﾞﾝｷﾀﾞｲ",
            "本店(001) 普通 1234567,2,2013/05/21,,,20000,,1254567,振込,,,,").Run(conv)
        ' Widths count Shift-JIS bytes: 本店 (4) plus 56 spaces is 60 and 普通預金 plus 12 is 20. In
        ' details an empty 摘要 is filled by 取引区分, the 起算日 2013/05/18 shows as ｷｻﾝﾋﾞ05-18 in the
        ' empty 入金 column, and amounts get a leading \ and commas, right-aligned in 24 bytes, or
        ' 18 for 残高.
        AssertConverted(c,
            "1,20130601,本店" & Space(56) & ",普通預金" & Space(12) & ",1234567   ," & Space(48),
            "2,""05/20"",""ﾃﾞﾝｷﾀﾞｲ" & Space(13) & """,""" & Space(18) & "\1,500"",""" & Space(14) & "ｷｻﾝﾋﾞ05-18"",""" & Space(8) & "\1,234,567""",
            "2,""05/21"",""振込" & Space(16) & """,""" & Space(24) & """,""" & Space(17) & "\20,000"",""" & Space(8) & "\1,254,567""")
    End Sub

    ''' <summary>The three amount files: codes and amounts zero-padded to 10.</summary>
    <Theory>
    <InlineData(GetType(Conv002001), "123,9,ﾀﾅｶ,1500,EDI01", "45,9,ｽｽﾞｷ,20", "0000000123,0000001500,,,EDI01", "0000000045,0000000020,,,")>
    <InlineData(GetType(Conv002002), "42,7,ﾀﾅｶ,1500", "5,8,ｽｽﾞｷ,300", "0000000042,0000001500", "0000000005,0000000300")>
    <InlineData(GetType(Conv002003), "12,345,ﾀﾅｶ,1000", "7,,ｽｽﾞｷ,25", "00000000120000000345,0000001000", "00000000070000000000,0000000025")>
    Public Sub Conv00200x_AmountFilesOldToNew(ByVal converterType As Type, ByVal src1 As String, ByVal src2 As String, ByVal dst1 As String, ByVal dst2 As String)
        ' Each row gives the converter type, two source lines and their outputs; the name and
        ' second field are dropped, and Conv002003 packs both codes, each padded to 10, into one
        ' 20-digit field, so an empty code becomes 0000000000.
        Dim c = New Conversion(src1, src2).Run(DirectCast(Activator.CreateInstance(converterType), ICsvConverter))
        AssertConverted(c, dst1, dst2)
    End Sub

    <Fact>
    Public Sub Conv003001_TransferPayeesOldToNew()
        ' A registered name of 61 bytes is cut to 60: the last full-width character would cross
        ' the limit and becomes one space.
        Dim c = New Conversion(
            "金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,受取人ｶﾅ名,受取人漢字名,顧客ｺｰﾄﾞ1,顧客ｺｰﾄﾞ2,振込指定区分,手数料区分",
            "5,ﾐﾂﾋﾞｼ,三菱銀行,12,ﾎﾝﾃﾝ,本店,1,4567,ﾔﾏﾀﾞ ﾀﾛｳ,ｱ" & StrDup(30, "山"c) & ",C1,C2,7,2",
            "1,ﾐｽﾞﾎ,みずほ銀行,1,ｼﾌﾞﾔ,渋谷,2,123,ﾀﾅｶ,田中商店,,,7,0").Run(New Conv003001)
        ' ｱ is one byte and each 山 two, so the name is 1 + 30 × 2 = 61 bytes and the kept part 1 +
        ' 29 × 2 = 59, padded to 60. Codes pad to 4, 3 and 7 digits, kana bank and branch names
        ' are dropped and the title row is not copied.
        AssertConverted(c,
            Quoted({"1", "0005", "012", "1", "0004567", "ｱ" & StrDup(29, "山"c) & " ", "三菱銀行", "本店", "ﾔﾏﾀﾞ ﾀﾛｳ", "2", "C1", "C2", "", "", "", "2", "0", "0"}.Concat(Zeros(20))),
            Quoted({"1", "0001", "001", "2", "0000123", "田中商店", "みずほ銀行", "渋谷", "ﾀﾅｶ", "2", "", "", "", "", "", "0", "0", "0"}.Concat(Zeros(20))))
    End Sub

    <Fact>
    Public Sub Conv003002_PayrollPayeesOldToNew()
        Dim c = New Conversion(
            "金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,従業員ｶﾅ名,従業員漢字名,従業員ｺｰﾄﾞ1,従業員ｺｰﾄﾞ2",
            "1,ﾐｽﾞﾎ,みずほ銀行,1,ｼﾌﾞﾔ,渋谷,2,123,ﾀﾅｶ ｲﾁﾛｳ,田中一郎,E001,D01",
            "5,ﾐﾂﾋﾞｼ,三菱銀行,12,ﾎﾝﾃﾝ,本店,1,4567,ﾔﾏﾀﾞ ﾊﾅｺ,山田花子,E002,D02").Run(New Conv003002)
        ' Compared with the transfer layout, the first field is 2 and the fee slot stays empty,
        ' followed by 0 and an empty field; employee codes pass through unchanged.
        AssertConverted(c,
            Quoted({"2", "0001", "001", "2", "0000123", "田中一郎", "みずほ銀行", "渋谷", "ﾀﾅｶ ｲﾁﾛｳ", "2", "E001", "D01", "", "", "", "", "0", ""}.Concat(Zeros(20))),
            Quoted({"2", "0005", "012", "1", "0004567", "山田花子", "三菱銀行", "本店", "ﾔﾏﾀﾞ ﾊﾅｺ", "2", "E002", "D02", "", "", "", "", "0", ""}.Concat(Zeros(20))))
    End Sub

    Private Const BillingTitles As String = "委託者ｺｰﾄﾞ,金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,支払人ｶﾅ名,支払人漢字名,支払人ｺｰﾄﾞ,メモ"

    ''' <summary>Conv0030031 and Conv0030032 differ only in the 振替種類 they write.</summary>
    <Theory>
    <InlineData(GetType(Conv0030031), "1")>
    <InlineData(GetType(Conv0030032), "2")>
    Public Sub Conv003003x_BillingPayersOldToNew(ByVal converterType As Type, ByVal kind As String)
        Dim c = New Conversion(BillingTitles,
            "K01,5,ﾐﾂﾋﾞｼ,三菱銀行,12,ﾎﾝﾃﾝ,本店,1,4567,ﾔﾏﾀﾞ,山田,P001,memo",
            "K01,1,ﾐｽﾞﾎ,みずほ銀行,1,ｼﾌﾞﾔ,渋谷,2,123,ﾀﾅｶ,田中,P002,").Run(DirectCast(Activator.CreateInstance(converterType), ICsvConverter))
        ' Codes are not padded in this layout, unlike 003001, and 委託者ｺｰﾄﾞ and メモ have no place in
        ' the output.
        AssertConverted(c,
            Quoted({kind, "5", "12", "1", "4567", "山田", "三菱銀行", "本店", "ﾔﾏﾀﾞ", "0", "P001"}.Concat(Zeros(10)).Concat({"", "", ""}).Concat(Zeros(10))),
            Quoted({kind, "1", "1", "2", "123", "田中", "みずほ銀行", "渋谷", "ﾀﾅｶ", "0", "P002"}.Concat(Zeros(10)).Concat({"", "", ""}).Concat(Zeros(10))))
    End Sub

    <Fact>
    Public Sub Conv004001_TransferPayeesNewToOld()
        ' Customer codes come back only with EDI情報区分 "2"; fee 2 becomes 1.
        Dim c = New Conversion(
            Quoted({"1", "0005", "012", "1", "0004567", "山田太郎", "三菱銀行", "本店", "ﾔﾏﾀﾞ ﾀﾛｳ", "2", "C1", "C2", "", "", "", "2", "0", "0"}.Concat(Zeros(20))),
            Quoted({"1", "0001", "001", "2", "0000123", "田中商店", "みずほ銀行", "渋谷", "ﾀﾅｶ", "1", "C3", "C4", "", "", "", "0", "0", "0"}.Concat(Zeros(20)))).Run(New Conv004001)
        ' 振込指定区分 is written as 7 for both rows though no source field carries it, and kana bank
        ' and branch names come back empty.
        AssertConverted(c,
            "金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,受取人ｶﾅ名,受取人漢字名,顧客ｺｰﾄﾞ1,顧客ｺｰﾄﾞ2,振込指定区分,手数料区分",
            "0005,,三菱銀行,012,,本店,1,0004567,ﾔﾏﾀﾞ ﾀﾛｳ,山田太郎,C1,C2,7,1",
            "0001,,みずほ銀行,001,,渋谷,2,0000123,ﾀﾅｶ,田中商店,,,7,0")
    End Sub

    <Fact>
    Public Sub Conv004002_PayrollPayeesNewToOld()
        Dim c = New Conversion(
            Quoted({"2", "0001", "001", "2", "0000123", "田中一郎", "みずほ銀行", "渋谷", "ﾀﾅｶ ｲﾁﾛｳ", "2", "E001", "D01", "", "", "", "", "0", ""}.Concat(Zeros(20))),
            Quoted({"2", "0005", "012", "1", "0004567", "山田花子", "三菱銀行", "本店", "ﾔﾏﾀﾞ ﾊﾅｺ", "1", "E002", "D02", "", "", "", "", "0", ""}.Concat(Zeros(20)))).Run(New Conv004002)
        ' Unlike 004001, employee codes are kept whether the tenth field is 2 or 1.
        AssertConverted(c,
            "金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,従業員ｶﾅ名,従業員漢字名,従業員ｺｰﾄﾞ1,従業員ｺｰﾄﾞ2",
            "0001,,みずほ銀行,001,,渋谷,2,0000123,ﾀﾅｶ ｲﾁﾛｳ,田中一郎,E001,D01",
            "0005,,三菱銀行,012,,本店,1,0004567,ﾔﾏﾀﾞ ﾊﾅｺ,山田花子,E002,D02")
    End Sub

    <Fact>
    Public Sub Conv004003_BillingPayersNewToOld()
        Dim c = New Conversion(
            Quoted({"1", "5", "12", "1", "4567", "山田", "三菱銀行", "本店", "ﾔﾏﾀﾞ", "0", "P001"}.Concat(Zeros(10)).Concat({"", "", ""}).Concat(Zeros(10))),
            Quoted({"2", "1", "1", "2", "123", "田中", "みずほ銀行", "渋谷", "ﾀﾅｶ", "0", "P002"}.Concat(Zeros(10)).Concat({"", "", ""}).Concat(Zeros(10)))).Run(New Conv004003)
        ' Both 振替種類 1 and 2 convert; the old layout gets the billing title row and empty 委託者ｺｰﾄﾞ,
        ' kana names and メモ.
        AssertConverted(c,
            BillingTitles,
            ",5,,三菱銀行,12,,本店,1,4567,ﾔﾏﾀﾞ,山田,P001,",
            ",1,,みずほ銀行,1,,渋谷,2,123,ﾀﾅｶ,田中,P002,")
    End Sub

    <Fact>
    Public Sub Conv005001_ZenginTransferReceiptsNewToOld()
        Dim c = New Conversion(
            "1,01,0,130520,130501,130520,5,ﾐﾂﾋﾞｼ,12,ﾎﾝﾃﾝ,1,1234567,ﾔﾏﾀﾞ ｼｮｳｼﾞ,",
            "2,1,130510,130510,1500,0,42,ﾀﾅｶ ﾀﾛｳ,ﾐｽﾞﾎ,ｼﾌﾞﾔ,0,EDI1,",
            "2,12,130515,130516,300,100,,ｽｽﾞｷ,ﾘｿﾅ,ｳｴﾉ,1,,",
            "8,2,1800,1,300,",
            "9,").Run(New Conv005001)
        ' Here the account keeps its seven digits as given while bank and branch are padded to 4
        ' and 3.
        Dim head = "1,01,0,130520,130501,130520,0005,ﾐﾂﾋﾞｼ,012,ﾎﾝﾃﾝ,1,1234567,ﾔﾏﾀﾞ ｼｮｳｼﾞ,"
        ' 照会番号 widens to 6 digits, amounts and the requester code to 10, an empty requester code
        ' becoming zeros; the trailer and end records leave no line.
        AssertConverted(c,
            "ﾃﾞｰﾀ区分,種別ｺｰﾄﾞ,ｺｰﾄﾞ区分,作成日,勘定日(自),勘定日(至),銀行ｺｰﾄﾞ,銀行名,支店ｺｰﾄﾞ,支店名,預金種目,口座番号,口座名,ﾃﾞｰﾀ区分,照会番号,勘定日,起算日,金額,うち他店券金額,振込依頼人ｺｰﾄﾞ,振込依頼人名,仕向銀行名,仕向店名,取消区分,EDI情報",
            head & "2,000001,130510,130510,0000001500,0000000000,0000000042,ﾀﾅｶ ﾀﾛｳ,ﾐｽﾞﾎ,ｼﾌﾞﾔ,0,EDI1",
            head & "2,000012,130515,130516,0000000300,0000000100,0000000000,ｽｽﾞｷ,ﾘｿﾅ,ｳｴﾉ,1,")
    End Sub

    <Fact>
    Public Sub Conv006001_DebitResultsNewToOld()
        Dim c = New Conversion(
            "1,123,ｶ)ﾌﾞﾘﾑ,0520,5,12,1,1234,ﾐﾂﾋﾞｼ,ﾎﾝﾃﾝ",
            "2,1,1,1,567,ﾐｽﾞﾎ,ｼﾌﾞﾔ,ﾀﾅｶ ﾀﾛｳ,1500,0,42,0",
            "2,9,21,2,8901,ﾘｿﾅ,ｳｴﾉ,ｽｽﾞｷ,300,1,7,1",
            "8,2,1800,1,1500,1,300",
            "9,").Run(New Conv006001)
        ' Header fields are rearranged: 91 and 0 are inserted as 種別ｺｰﾄﾞ and ｺｰﾄﾞ区分, 委託者ｺｰﾄﾞ 123
        ' widens to 10 digits, and the bank and branch names, which follow both codes in the
        ' source, move next to their codes.
        Dim head = "1,91,0,0000000123,ｶ)ﾌﾞﾘﾑ,0520,0005,ﾐﾂﾋﾞｼ,012,ﾎﾝﾃﾝ,1,0001234,"
        ' In details the bank code widens to 4, branch to 3, account to 7, amount to 10 and
        ' customer number to 20 digits.
        AssertConverted(c,
            "ﾃﾞｰﾀ区分,種別ｺｰﾄﾞ,ｺｰﾄﾞ区分,委託者ｺｰﾄﾞ,委託者名,引落日,取引銀行番号,取引銀行名,取引支店番号,取引支店名,預金種目,口座番号,ﾃﾞｰﾀ区分,引落銀行番号,引落銀行名,引落支店番号,引落支店名,預金種目,口座番号,預金者名,引落金額,新規ｺｰﾄﾞ,顧客番号,振替結果ｺｰﾄﾞ",
            head & "2,0001,ﾐｽﾞﾎ,001,ｼﾌﾞﾔ,1,0000567,ﾀﾅｶ ﾀﾛｳ,0000001500,0,00000000000000000042,0",
            head & "2,0009,ﾘｿﾅ,021,ｳｴﾉ,2,0008901,ｽｽﾞｷ,0000000300,1,00000000000000000007,1")
    End Sub

End Class
