' Loads the four record kinds of a split 006001 input (header, detail, trailer and end) into typed
' objects. It then builds one output row from the header together with a detail record and renders
' that row as a comma-separated line. The header must be loaded before any detail is combined,
' because every output row repeats its consignor and account fields. Numeric codes are left-padded
' with '0' to fixed byte widths through PadLeftB, and two fixed codes are written into every row.
Option Strict On

Imports System.Runtime.CompilerServices
Imports System.Text

Namespace Record.Rec006001
  Friend Module Extensions

#Region "ソースレコードの変換"

    ''' <summary>
    ''' 委託者情報の変換
    ''' </summary>
    <Extension()>
    Public Sub Load(ByVal t As SrcHeader, ByVal src As String())
      ' Reads indices 0 to 9, so the array needs at least ten elements or indexing throws.
      t.データ区分 = src(0)
      t.委託者コード = src(1)
      t.委託者名 = src(2)
      t.引落指定日 = src(3)
      t.請求元金融機関コード = src(4)
      t.請求元支店コード = src(5)
      t.請求元入金科目 = src(6)
      t.請求元口座番号 = src(7)
      t.請求元カナ金融機関名 = src(8)
      t.請求元カナ支店名 = src(9)
    End Sub

    ''' <summary>
    ''' 引落明細情報の変換
    ''' </summary>
    <Extension()>
    Public Sub Load(ByVal t As SrcData, ByVal src As String())
      ' Reads indices 0 to 11; a shorter array throws IndexOutOfRangeException.
      t.データ区分 = src(0)
      t.請求先金融機関コード = src(1)
      t.請求先支店コード = src(2)
      t.請求先科目 = src(3)
      t.請求先口座番号 = src(4)
      t.請求先カナ金融機関名 = src(5)
      t.請求先カナ支店名 = src(6)
      t.預金者名 = src(7)
      t.引落金額 = src(8)
      t.新規コード = src(9)
      t.顧客番号 = src(10)
      t.振替結果コード = src(11)
    End Sub

    ''' <summary>
    ''' トレーラレコードの変換
    ''' </summary>
    <Extension()>
    Public Sub Load(ByVal t As SrcTrailer, ByVal src As String())
      ' Reads indices 0 to 6: the data kind, then three count/amount pairs.
      t.データ区分 = src(0)
      t.合計件数 = src(1)
      t.合計金額 = src(2)
      t.振替済件数 = src(3)
      t.振替済金額 = src(4)
      t.振替不能件数 = src(5)
      t.振替不能金額 = src(6)
    End Sub

    ''' <summary>
    ''' エンドレコードの変換
    ''' </summary>
    <Extension()>
    Public Sub Load(ByVal t As SrcEnd, ByVal src As String())
      ' Only indices 0 and 1 are read.
      t.データ区分 = src(0)
      t.ダミー = src(1)
    End Sub

#End Region

#Region "変換先レコードの出力"

    ''' <summary>
    ''' 変換先レコードの変換
    ''' </summary>
    <Extension()>
    Public Sub Load(ByVal t As DstData, ByVal srcHead As SrcHeader, ByVal src As SrcData)

      t.データ区分1 = srcHead.データ区分
      ' These two codes are constants and are not taken from any input field.
      t.種別コード = "91"
      t.コード区分 = "0"
      ' PadLeftB only lengthens, so '123' becomes '0000000123', a value longer than 10 bytes is
      ' kept as it is, and Nothing becomes ten zeros.
      t.委託者コード = StringExtentions.PadLeftB(srcHead.委託者コード, 10, "0"c)
      t.委託者名 = srcHead.委託者名
      t.引落日 = StringExtentions.PadLeftB(srcHead.引落指定日, 4, "0"c)
      t.取引銀行番号 = StringExtentions.PadLeftB(srcHead.請求元金融機関コード, 4, "0"c)
      t.取引銀行名 = srcHead.請求元カナ金融機関名
      t.取引支店番号 = StringExtentions.PadLeftB(srcHead.請求元支店コード, 3, "0"c)
      t.取引支店名 = srcHead.請求元カナ支店名
      t.預金種目1 = srcHead.請求元入金科目
      t.口座番号1 = StringExtentions.PadLeftB(srcHead.請求元口座番号, 7, "0"c)
      t.データ区分2 = src.データ区分
      t.引落銀行番号 = StringExtentions.PadLeftB(src.請求先金融機関コード, 4, "0"c)
      t.引落銀行名 = src.請求先カナ金融機関名
      t.引落支店番号 = StringExtentions.PadLeftB(src.請求先支店コード, 3, "0"c)
      t.引落支店名 = src.請求先カナ支店名
      t.預金種目2 = src.請求先科目
      t.口座番号2 = StringExtentions.PadLeftB(src.請求先口座番号, 7, "0"c)
      t.預金者名 = src.預金者名
      ' The amount is padded to 10 bytes, so '5000' becomes '0000005000'. Its digits are not
      ' checked.
      t.引落金額 = StringExtentions.PadLeftB(src.引落金額, 10, "0"c)
      t.新規コード = src.新規コード
      ' The customer number gets the widest field, 20 bytes.
      t.顧客番号 = StringExtentions.PadLeftB(src.顧客番号, 20, "0"c)
      t.振替結果コード = src.振替結果コード

    End Sub

    ''' <summary>
    ''' Fields are joined without quoting, in DstData declaration order, and a Nothing field yields
    ''' an empty column.
    ''' </summary>
    <Extension()>
    Public Function GetCsvString(ByVal t As DstData) As String
      Dim sb As New StringBuilder()
      sb.Append(t.データ区分1).Append(",")
      sb.Append(t.種別コード).Append(",")
      sb.Append(t.コード区分).Append(",")
      sb.Append(t.委託者コード).Append(",")
      sb.Append(t.委託者名).Append(",")
      sb.Append(t.引落日).Append(",")
      sb.Append(t.取引銀行番号).Append(",")
      sb.Append(t.取引銀行名).Append(",")
      sb.Append(t.取引支店番号).Append(",")
      sb.Append(t.取引支店名).Append(",")
      sb.Append(t.預金種目1).Append(",")
      sb.Append(t.口座番号1).Append(",")
      sb.Append(t.データ区分2).Append(",")
      sb.Append(t.引落銀行番号).Append(",")
      sb.Append(t.引落銀行名).Append(",")
      sb.Append(t.引落支店番号).Append(",")
      sb.Append(t.引落支店名).Append(",")
      sb.Append(t.預金種目2).Append(",")
      sb.Append(t.口座番号2).Append(",")
      sb.Append(t.預金者名).Append(",")
      sb.Append(t.引落金額).Append(",")
      sb.Append(t.新規コード).Append(",")
      sb.Append(t.顧客番号).Append(",")
      sb.Append(t.振替結果コード)
      Return sb.ToString()
    End Function

#End Region

  End Module
End Namespace
