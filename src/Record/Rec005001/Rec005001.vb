' Defines the record shapes for the Conv005001 conversion, with extension methods that load them
' from split CSV fields and render the merged output. Each source record type (header, data,
' trailer and end) has a Load that copies fields by position into matching members. Load for
' DstData joins the stored header with one data row and passes code and amount fields through
' PadLeftB with "0". GetCsvString writes the 25 resulting values comma-joined, in the same order
' as the title line Conv005001 writes. The trailing ダミー fields are read but never carried into the
' output.
Namespace Record.Rec005001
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
    Public 預金種目 As String
    Public 口座番号 As String
    Public 口座名 As String
    Public ダミー As String
End Class
Public Class SrcData
    Public データ区分 As String
    Public 照会番号 As String
    Public 勘定日 As String
    Public 起算日 As String
    Public 金額 As String
    Public うち他店券金額 As String
    Public 振込依頼人コード As String
    Public 振込依頼人名 As String
    Public 仕向銀行名 As String
    Public 仕向店名 As String
    Public 取消区分 As String
    Public EDI情報 As String
    Public ダミー As String
End Class
Public Class SrcTrailer
    Public データ区分 As String
    Public 振込合計件数 As String
    Public 振込合計金額 As String
    Public 取消合計件数 As String
    Public 取消合計金額 As String
    Public ダミー As String
End Class
Public Class SrcEnd
    Public データ区分 As String
    Public ダミー As String
End Class
''' <summary>
''' One output line. The first 13 members mirror SrcHeader without ダミー, and the remaining 12 mirror
''' SrcData without ダミー.
''' </summary>
Public Class DstData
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
    Public データ区分2 As String
    Public 照会番号 As String
    Public 勘定日 As String
    Public 起算日 As String
    Public 金額 As String
    Public うち他店券金額 As String
    Public 振込依頼人コード As String
    Public 振込依頼人名 As String
    Public 仕向銀行名 As String
    Public 仕向店名 As String
    Public 取消区分 As String
    Public EDI情報 As String
End Class
Module Extensions
    ''' <summary>
    ''' Copies 14 columns by position. src must have at least 14 elements, which Conv005001 checks
    ''' before calling.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcHeader, src() As String)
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
        t.預金種目 = src(10)
        t.口座番号 = src(11)
        t.口座名 = src(12)
        t.ダミー = src(13)
    End Sub

    ''' <summary>
    ''' Reads thirteen columns by position, the same count Conv005001 requires for a data record.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcData, src() As String)
        t.データ区分 = src(0)
        t.照会番号 = src(1)
        t.勘定日 = src(2)
        t.起算日 = src(3)
        t.金額 = src(4)
        t.うち他店券金額 = src(5)
        t.振込依頼人コード = src(6)
        t.振込依頼人名 = src(7)
        t.仕向銀行名 = src(8)
        t.仕向店名 = src(9)
        t.取消区分 = src(10)
        t.EDI情報 = src(11)
        t.ダミー = src(12)
    End Sub

    ''' <summary>
    ''' Reads six columns by position. An array with fewer elements raises IndexOutOfRangeException.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcTrailer, src() As String)
        t.データ区分 = src(0)
        t.振込合計件数 = src(1)
        t.振込合計金額 = src(2)
        t.取消合計件数 = src(3)
        t.取消合計金額 = src(4)
        t.ダミー = src(5)
    End Sub

    ''' <summary>
    ''' Reads two columns, the first being the record type code.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcEnd, src() As String)
        t.データ区分 = src(0)
        t.ダミー = src(1)
    End Sub

    ''' <summary>
    ''' Header values are copied onto every output line, so each line stands alone without the
    ''' header record.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As DstData, srcHead As SrcHeader, src As SrcData)
        t.データ区分1 = srcHead.データ区分
        t.種別コード = srcHead.種別コード
        t.コード区分 = srcHead.コード区分
        t.作成日 = srcHead.作成日
        t.勘定日_自 = srcHead.勘定日_自
        t.勘定日_至 = srcHead.勘定日_至
        ' The bank and branch codes go through PadLeftB with widths 4 and 3 and fill character
        ' "0". The other header values are copied as they are.
        t.銀行コード = srcHead.銀行コード.PadLeftB(4, "0"c)
        t.銀行名 = srcHead.銀行名
        t.支店コード = srcHead.支店コード.PadLeftB(3, "0"c)
        t.支店名 = srcHead.支店名
        t.預金種目 = srcHead.預金種目
        t.口座番号 = srcHead.口座番号
        t.口座名 = srcHead.口座名

        ' The inquiry number is padded to 6, and both amounts and the requester code are padded to
        ' 10, each with "0". The remaining data fields are copied unchanged.
        t.データ区分2 = src.データ区分
        t.照会番号 = src.照会番号.PadLeftB(6, "0"c)
        t.勘定日 = src.勘定日
        t.起算日 = src.起算日
        t.金額 = src.金額.PadLeftB(10, "0"c)
        t.うち他店券金額 = src.うち他店券金額.PadLeftB(10, "0"c)
        t.振込依頼人コード = src.振込依頼人コード.PadLeftB(10, "0"c)
        t.振込依頼人名 = src.振込依頼人名
        t.仕向銀行名 = src.仕向銀行名
        t.仕向店名 = src.仕向店名
        t.取消区分 = src.取消区分
        t.EDI情報 = src.EDI情報
    End Sub

    ''' <summary>
    ''' Writes all 25 values comma-joined in declaration order, with no quoting. This order must
    ''' stay in step with the title line written in Conv005001.ConvertInitial.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetCsvString(t As DstData) As String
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
        sb.Append(t.データ区分2).Append(",")
        sb.Append(t.照会番号).Append(",")
        sb.Append(t.勘定日).Append(",")
        sb.Append(t.起算日).Append(",")
        sb.Append(t.金額).Append(",")
        sb.Append(t.うち他店券金額).Append(",")
        sb.Append(t.振込依頼人コード).Append(",")
        sb.Append(t.振込依頼人名).Append(",")
        sb.Append(t.仕向銀行名).Append(",")
        sb.Append(t.仕向店名).Append(",")
        sb.Append(t.取消区分).Append(",")
        sb.Append(t.EDI情報)

        Return sb.ToString()
    End Function
End Module
End Namespace
