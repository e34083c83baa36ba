Namespace Record.Rec001001
''' <summary>
''' Holds one header line's values as raw strings, in the same order as the 18 source fields that
''' Load reads by position.
''' </summary>
Public Class SrcHeader
    Public データ区分 As String
    Public 種別コード As String
    Public コード区分 As String
    Public 作成日 As String
    Public 勘定日_自 As String
    Public 勘定日_至 As String
    Public 銀行コード As String
    Public 銀行名 As String
    Public 支店コード As String
    Public 支店名 As String
    Public ダミー01 As String
    Public 預金種目 As String
    Public 口座番号 As String
    Public 口座名 As String
    Public 貸越区分 As String
    Public 通帳証書区分 As String
    Public 取引前残高 As String
    Public ダミー02 As String
End Class
''' <summary>
''' Holds one transaction line as 20 raw strings. Load fills it by position, and DstData.Load later
''' reads every field except データ区分 and ダミー.
''' </summary>
Public Class SrcData
    Public データ区分 As String
    Public 照会番号 As String
    Public 勘定日 As String
    Public 預入払出日 As String
    Public 入払区分 As String
    Public 取引区分 As String
    Public 取引金額 As String
    Public うち他店券金額 As String
    Public 交換呈示日 As String
    Public 不渡返還日 As String
    Public 手形小切手区分 As String
    Public 手形小切手番号 As String
    Public 僚店番号 As String
    Public 振込依頼人コード As String
    Public 振込依頼人名または契約者番号 As String
    Public 仕向銀行名 As String
    Public 仕向店名 As String
    Public 摘要内容 As String
    Public EDI情報 As String
    Public ダミー As String
End Class
''' <summary>
''' Holds one trailer line's counts and totals as raw text. Nothing in this module converts them or
''' checks them against the data lines.
''' </summary>
Public Class SrcTrailer
    Public データ区分 As String
    Public 入金件数 As String
    Public 入金額合計 As String
    Public 出金件数 As String
    Public 出金額合計 As String
    Public 貸越区分 As String
    Public 取引後残高 As String
    Public データレコード件数 As String
    Public ダミー As String
End Class
''' <summary>
''' Holds the final end line. Its counts stay as text, and no method in this module reads them after
''' loading.
''' </summary>
Public Class SrcEnd
    Public データ区分 As String
    Public レコード総件数 As String
    Public 口座数 As String
    Public ダミー As String
End Class
''' <summary>
''' Old-layout row: the header values are repeated on every data line, followed by the data values.
''' </summary>
Public Class DstData
    ''' <summary>
    ''' データ区分1 and データ区分2 mark where the header part and the data part of the flattened row begin.
    ''' DstData.Load sets them to "1" and "2".
    ''' </summary>
    Public データ区分1 As String
    Public 種別コード As String
    Public コード区分 As String
    Public 作成日 As String
    Public 勘定日_自 As String
    Public 勘定日_至 As String
    Public 銀行コード As String
    Public 銀行名 As String
    Public 支店コード As String
    Public 支店名 As String
    Public 預金種目 As String
    Public 口座番号 As String
    Public 口座名 As String
    Public 貸越区分 As String
    Public 通帳証書区分 As String
    Public 取引前残高 As String
    Public データ区分2 As String
    Public 照会番号 As String
    Public 勘定日 As String
    Public 預入払出日 As String
    Public 入払区分 As String
    Public 取引区分 As String
    Public 取引金額 As String
    Public うち他店券金額 As String
    Public 交換呈示日 As String
    Public 不渡返還日 As String
    Public 手形小切手区分 As String
    Public 手形小切手番号 As String
    Public 僚店番号 As String
    Public 振込依頼人コード As String
    Public 振込依頼人名または契約者番号 As String
    Public 仕向銀行名 As String
    Public 仕向店名 As String
    Public 摘要内容 As String
    Public EDI情報 As String
End Class

''' <summary>
''' Each Load overload maps a split line onto a record purely by field index, so the order of
''' assignments is the file layout, and changing one index shifts every value after it. GetCsvString
''' then writes a DstData back out in its own fixed field order.
''' </summary>
Module Extensions
    ''' <summary>
    ''' Needs at least 18 fields. Fewer throw IndexOutOfRangeException, and extra ones are ignored.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcHeader, src() As String)
        ' Values are stored as given, with no trimming, parsing or validation. Every field is
        ' overwritten, so a reused instance keeps nothing from its previous line.
        t.データ区分 = src(0)
        t.種別コード = src(1)
        t.コード区分 = src(2)
        t.作成日 = src(3)
        t.勘定日_自 = src(4)
        t.勘定日_至 = src(5)
        t.銀行コード = src(6)
        t.銀行名 = src(7)
        t.支店コード = src(8)
        t.支店名 = src(9)
        ' Index 10 is a dummy column between 支店名 and 預金種目. Skipping it would shift every account
        ' field after it by one.
        t.ダミー01 = src(10)
        t.預金種目 = src(11)
        t.口座番号 = src(12)
        t.口座名 = src(13)
        t.貸越区分 = src(14)
        t.通帳証書区分 = src(15)
        t.取引前残高 = src(16)
        t.ダミー02 = src(17)
    End Sub

    ''' <summary>
    ''' Needs at least 20 fields. Fewer throw IndexOutOfRangeException.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcData, src() As String)
        ' Index 0 is kept here, but DstData.Load ignores it and writes a fixed "2" instead.
        t.データ区分 = src(0)
        t.照会番号 = src(1)
        t.勘定日 = src(2)
        t.預入払出日 = src(3)
        t.入払区分 = src(4)
        t.取引区分 = src(5)
        t.取引金額 = src(6)
        t.うち他店券金額 = src(7)
        t.交換呈示日 = src(8)
        t.不渡返還日 = src(9)
        t.手形小切手区分 = src(10)
        t.手形小切手番号 = src(11)
        t.僚店番号 = src(12)
        t.振込依頼人コード = src(13)
        t.振込依頼人名または契約者番号 = src(14)
        t.仕向銀行名 = src(15)
        t.仕向店名 = src(16)
        t.摘要内容 = src(17)
        t.EDI情報 = src(18)
        ' Index 19 is the last field read, so extra fields on a line are dropped without error.
        t.ダミー = src(19)
    End Sub

    ''' <summary>
    ''' Needs at least 9 fields.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcTrailer, src() As String)
        ' Fewer than 9 fields throw IndexOutOfRangeException here too, and any extra fields are
        ' ignored.
        t.データ区分 = src(0)
        t.入金件数 = src(1)
        t.入金額合計 = src(2)
        t.出金件数 = src(3)
        t.出金額合計 = src(4)
        t.貸越区分 = src(5)
        t.取引後残高 = src(6)
        t.データレコード件数 = src(7)
        t.ダミー = src(8)
    End Sub

    ''' <summary>
    ''' Needs at least 4 fields.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcEnd, src() As String)
        ' Only indexes 0 to 3 are read, so a line with fewer fields throws
        ' IndexOutOfRangeException.
        t.データ区分 = src(0)
        t.レコード総件数 = src(1)
        t.口座数 = src(2)
        t.ダミー = src(3)
    End Sub

    ''' <summary>
    ''' Flattens one header and one data record into one output row. The dummy fields are dropped,
    ''' and データ区分1 and 種別コード are fixed values rather than copied from the header.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As DstData, header As SrcHeader, data As SrcData)
        ' These two are constants, so the output carries "1" and "03" whatever header.データ区分 and
        ' header.種別コード hold.
        t.データ区分1 = "1"
        t.種別コード = "03"

        ' Dates and names are copied unchanged. Only the numeric code and amount fields below pass
        ' through PadLeftB.
        t.コード区分 = header.コード区分
        t.作成日 = header.作成日
        t.勘定日_自 = header.勘定日_自
        t.勘定日_至 = header.勘定日_至
        ' Numeric codes are left-padded with zeros to the old fixed widths. For example, bank code
        ' "5" becomes "0005" and branch "12" becomes "012".
        t.銀行コード = header.銀行コード.PadLeftB(4, "0"c)
        t.銀行名 = header.銀行名
        t.支店コード = header.支店コード.PadLeftB(3, "0"c)
        t.支店名 = header.支店名
        t.預金種目 = header.預金種目
        ' The account number gets width 10, so "1234567" becomes "0001234567".
        t.口座番号 = header.口座番号.PadLeftB(10, "0"c)
        t.口座名 = header.口座名
        t.貸越区分 = header.貸越区分
        t.通帳証書区分 = header.通帳証書区分
        ' The balance is padded to 14 places, so "52000" becomes "00000000052000".
        t.取引前残高 = header.取引前残高.PadLeftB(14, "0"c)

        ' data.データ区分 is never read, and the second record marker is always the literal "2".
        t.データ区分2 = "2"
        t.照会番号 = data.照会番号
        t.勘定日 = data.勘定日
        t.預入払出日 = data.預入払出日
        t.入払区分 = data.入払区分
        t.取引区分 = data.取引区分
        ' Both amounts use width 12, so an amount of "3500" becomes "000000003500".
        t.取引金額 = data.取引金額.PadLeftB(12, "0"c)
        t.うち他店券金額 = data.うち他店券金額.PadLeftB(12, "0"c)
        t.交換呈示日 = data.交換呈示日.PadLeftB(6, "0"c)
        t.不渡返還日 = data.不渡返還日.PadLeftB(6, "0"c)
        ' Width 1, so an empty value becomes "0".
        t.手形小切手区分 = data.手形小切手区分.PadLeftB(1, "0"c)
        ' The bill or cheque number gets width 7, so "4821" becomes "0004821".
        t.手形小切手番号 = data.手形小切手番号.PadLeftB(7, "0"c)
        t.僚店番号 = data.僚店番号.PadLeftB(3, "0"c)
        t.振込依頼人コード = data.振込依頼人コード.PadLeftB(10, "0"c)
        ' The free-text fields from here on keep their source width. Only the codes and amounts
        ' above get fixed widths.
        t.振込依頼人名または契約者番号 = data.振込依頼人名または契約者番号
        t.仕向銀行名 = data.仕向銀行名
        t.仕向店名 = data.仕向店名
        t.摘要内容 = data.摘要内容
        t.EDI情報 = data.EDI情報
    End Sub

    ''' <summary>
    ''' Writes the 35 fields in declaration order, comma-separated. Values are not quoted, so a
    ''' value containing a comma changes the column count.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetCsvString(t As DstData) As String
        ' Each field is appended with one comma after it, except the last, so 35 fields give 34
        ' separators.
        Dim sb As New System.Text.StringBuilder

        sb.Append(t.データ区分1).Append(",")
        sb.Append(t.種別コード).Append(",")
        sb.Append(t.コード区分).Append(",")
        sb.Append(t.作成日).Append(",")
        sb.Append(t.勘定日_自).Append(",")
        sb.Append(t.勘定日_至).Append(",")
        sb.Append(t.銀行コード).Append(",")
        sb.Append(t.銀行名).Append(",")
        sb.Append(t.支店コード).Append(",")
        sb.Append(t.支店名).Append(",")
        sb.Append(t.預金種目).Append(",")
        sb.Append(t.口座番号).Append(",")
        sb.Append(t.口座名).Append(",")
        sb.Append(t.貸越区分).Append(",")
        sb.Append(t.通帳証書区分).Append(",")
        sb.Append(t.取引前残高).Append(",")
        sb.Append(t.データ区分2).Append(",")
        sb.Append(t.照会番号).Append(",")
        sb.Append(t.勘定日).Append(",")
        sb.Append(t.預入払出日).Append(",")
        sb.Append(t.入払区分).Append(",")
        sb.Append(t.取引区分).Append(",")
        sb.Append(t.取引金額).Append(",")
        sb.Append(t.うち他店券金額).Append(",")
        sb.Append(t.交換呈示日).Append(",")
        sb.Append(t.不渡返還日).Append(",")
        sb.Append(t.手形小切手区分).Append(",")
        sb.Append(t.手形小切手番号).Append(",")
        sb.Append(t.僚店番号).Append(",")
        sb.Append(t.振込依頼人コード).Append(",")
        sb.Append(t.振込依頼人名または契約者番号).Append(",")
        sb.Append(t.仕向銀行名).Append(",")
        sb.Append(t.仕向店名).Append(",")
        sb.Append(t.摘要内容).Append(",")
        ' There is no comma after the last field and no line break, so the caller has to add the
        ' line terminator when writing rows.
        sb.Append(t.EDI情報)

        Return sb.ToString()
    End Function
End Module
End Namespace
