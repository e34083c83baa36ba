Imports System.IO
Imports Xunit
Imports BrimeNix.Tests.Conversion

''' <summary>
''' The checks and failures the conversions rest on: bad records are counted and logged while the
''' rest converts, files of another layout are refused, and a run that cannot go on raises
''' ConvException.
''' </summary>
Public Class ErrorPathTests

    <Fact>
    Public Sub RecordWithWrongFieldCountIsCountedAndLoggedAndTheRestConverts()
        ' The second record has three fields where four are expected; it alone is skipped, so the
        ' first and third still convert.
        Dim c = New Conversion("42,7,ﾀﾅｶ,1500", "43,7,ｽｽﾞｷ", "5,8,ｻﾄｳ,300").Run(New Conv002002)
        Assert.Equal(1, c.Errors)
        Assert.Equal({"0000000042,0000001500", "0000000005,0000000300"}, c.Output)
        ' A log entry is tab-separated: category, the source row's position right-aligned in five
        ' characters before 行目, reason, then the raw source line.
        Assert.Contains("レコード異常" & vbTab & "    2 行目" & vbTab & "データレコードの項目数が不正です" & vbTab & "43,7,ｽｽﾞｷ", c.Log)
        Assert.Contains("変換エラーレコード数     : 1", c.Log)
    End Sub

    <Fact>
    Public Sub RecordRulesRejectBadValues()
        ' Each case: the run, the records it rejects, the lines it writes, the logged reason.
        Dim cases = {
            (New Conversion(
                "金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,従業員ｶﾅ名,従業員漢字名,従業員ｺｰﾄﾞ1,従業員ｺｰﾄﾞ2",
                "1,ﾐｽﾞﾎ,みずほ銀行,1,ｼﾌﾞﾔ,渋谷,01,123,ﾀﾅｶ,田中,E1,D1",
                "1,ﾐｽﾞﾎ,みずほ銀行,1,ｼﾌﾞﾔ,渋谷,1,123,ﾀﾅｶ,田中,E1,D1").Run(New Conv003002),
             1, 1, "預金種目の値が不正です。"),
            (New Conversion(
                Quoted({"1", "0005", "012", "1", "0004567", "山田", "三菱銀行", "本店", "ﾔﾏﾀﾞ", "2", "C1", "C2", "", "", "", "3", "0", "0"}.Concat(Zeros(20))),
                Quoted({"1", "0005", "012", "1", "0004567", "山田", "三菱銀行", "本店", "ﾔﾏﾀﾞ", "2", "C1", "C2", "", "", "", "1", "0", "0"}.Concat(Zeros(20)))).Run(New Conv004001),
             1, 2, "先方負担手数料適用区分に不正な値が設定されています。"),
            (New Conversion(
                "照会口座,番号,勘定日,（起算日）,出金金額（円）,入金金額（円）,小切手区分,残高（円）,取引区分,明細区分,金融機関名,支店名,摘要",
                "本店 普通 1234567,1,2013/05/20,,,,,1234567,振込,,,,",
                "本店 普通 1234567,2,2013/05/20,,1O0,,,1234567,振込,,,,",
                "本店 普通 1234567,3,2013/05/20,,100,,,1234467,振込,,,,").Run(New Conv001002),
             2, 2, "出金金額,入金金額のいずれも設定されていません。"),
            (New Conversion(
                "1,03,0,20130520,20130501,20130520,5,ﾐﾂﾋﾞｼ,12,ﾎﾝﾃﾝ,,1,1234567,ﾔﾏﾀﾞ,1,1,52000,",
                "2,1,20130510,20130510,1,11,1500,0,,,,,,42,ﾀﾅｶ,ﾐｽﾞﾎ,ｼﾌﾞﾔ,ｷﾕｳﾖ,EDI1,",
                "1,03,0,20130520,20130501,20130520,5,ﾐﾂﾋﾞｼ,12,ﾎﾝﾃﾝ,1,1234567").Run(New Conv001001),
             1, 2, "ヘッダレコードの項目数が不正です")}
        ' All four runs happen while the array is built, each in its own temporary folder, before
        ' any assertion.
        For Each item In cases
            ' 預金種目 01 is rejected where 1 passes, fee 3 where 1 passes, in the ANSER file both the
            ' row with no amount and the row whose 1O0 holds a letter O, and a second header of 12
            ' fields while the detail before it converts.
            Assert.Equal(item.Item2, item.Item1.Errors)
            ' Output lengths include title and header lines: the payroll case writes one line
            ' because its title row is not copied, the others two.
            Assert.Equal(item.Item3, item.Item1.Output.Length)
            ' Only the reason is checked, prefixed with a tab so it must stand as its own log
            ' field.
            Assert.Contains(vbTab & item.Item4, item.Item1.Log)
        Next
        ' An amount that is no number is reported under the item it was meant for.
        Assert.Contains("項目[通帳データ項目03]の値設定に失敗。金額として認識できない文字が設定されています。", cases(2).Item1.Log)
    End Sub

    <Fact>
    Public Sub IsTargetFileRejectsFilesOfAnotherLayout()
        ' A 全銀 statement, with kind 03 and 8-digit dates, is refused by the ANSER and
        ' transfer-receipt converters.
        Dim zengin As New Conversion("1,03,0,20130520,20130501,20130520,5,ﾐﾂﾋﾞｼ,12,ﾎﾝﾃﾝ,,1,1234567,ﾔﾏﾀﾞ,1,1,52000,")
        Assert.False(New Conv001002().IsTargetFile(zengin.SrcPath))
        Assert.False(New Conv005001().IsTargetFile(zengin.SrcPath))
        ' Only the brackets differ from the accepted ANSER title row, half-width here against
        ' full-width there, so the title must match exactly.
        Dim halfWidthBrackets As New Conversion("照会口座,番号,勘定日,(起算日),出金金額（円）,入金金額（円）,小切手区分,残高（円）,取引区分,明細区分,金融機関名,支店名,摘要")
        Assert.False(New Conv001002().IsTargetFile(halfWidthBrackets.SrcPath))
        ' Six-digit dates as in a transfer receipt, but kind 03 instead of 01, is still refused.
        Dim depositKind03 As New Conversion("1,03,0,130520,130501,130520,5,ﾐﾂﾋﾞｼ,12,ﾎﾝﾃﾝ,1,1234567,ﾔﾏﾀﾞ,")
        Assert.False(New Conv005001().IsTargetFile(depositKind03.SrcPath))
        ' A new-layout line whose first field is 2 and which has 38 fields is taken as payroll,
        ' not as a transfer.
        Dim payroll As New Conversion(Quoted({"2", "0001"}.Concat(Zeros(36))))
        Assert.False(New Conv004001().IsTargetFile(payroll.SrcPath))
        Assert.True(New Conv004002().IsTargetFile(payroll.SrcPath))
        ' An empty file and a missing one both yield False rather than an exception.
        Dim empty As New Conversion()
        Assert.False(New Conv006001().IsTargetFile(empty.SrcPath))
        Assert.False(New Conv001001().IsTargetFile(Path.Combine(empty.Dir, "missing.csv")))
    End Sub

    <Fact>
    Public Sub ConvertRaisesConvExceptionWhenTheRunCannotGoOn()
        ' The quote followed by 3 makes the second line unreadable for the CSV parser.
        Dim c As New Conversion("42,7,ﾀﾅｶ,1500", """4""3,7,ｽｽﾞｷ,1", "5,8,ｻﾄｳ,300")
        Dim conv As New Conv002002

        ' Opening failures surface as ConvException with a message naming the side that failed.
        Dim ex = Assert.Throws(Of ConvException)(Sub() conv.Convert(Path.Combine(c.Dir, "missing.csv"), c.DstPath, c.Dir, "BrimeNix"))
        Assert.Equal("変換元のオープン処理に失敗しました。", ex.Message)

        ex = Assert.Throws(Of ConvException)(Sub() conv.Convert(c.SrcPath, Path.Combine(c.Dir, "none", "dst.csv"), c.Dir, "BrimeNix"))
        Assert.Equal("変換先のオープン処理に失敗しました。", ex.Message)

        ' A line the CSV parser cannot read stops the run; the lines before it stay written.
        ex = Assert.Throws(Of ConvException)(Sub() conv.Convert(c.SrcPath, c.DstPath, c.Dir, "BrimeNix"))
        Assert.Equal("変換処理に失敗しました。", ex.Message)
        Assert.Equal("読み込み処理にて予期しない例外が発生", ex.InnerException.Message)
        ' Only the record before the bad line reaches the output; the third record, though valid,
        ' is never read.
        Assert.Equal({"0000000042,0000001500"}, File.ReadAllLines(c.DstPath, SJIS))
        Assert.Contains("読み込み処理にて予期しない例外が発生しました。変換処理を中止します。", File.ReadAllText(Path.Combine(c.Dir, "BrimeNix.log")))
    End Sub

End Class
