' Converts one split 004003 input line into a SrcData, maps it onto a DstData and joins that into
' a comma-separated line. The calls must run in this order: Load on SrcData with the string array,
' Load on DstData with the filled SrcData, then GetCsvString. No padding or validation is applied,
' so values pass through unchanged.
Option Strict On

Imports System.Runtime.CompilerServices

Namespace Record.Rec004003
  Friend Module Extensions

#Region "ソースレコードの変換"

    ''' <summary>
    ''' Reads indices 0 to 33 by position, so an array shorter than 34 elements throws
    ''' IndexOutOfRangeException, and any extra elements are ignored.
    ''' </summary>
    <Extension()>
    Public Sub Load(ByVal t As SrcData, ByVal src As String())
      t.振替種類 = src(0)
      t.請求先金融機関コード = src(1)
      t.請求先支店コード = src(2)
      t.請求先科目 = src(3)
      t.請求先口座番号 = src(4)
      t.請求先名称_表示用 = src(5)
      t.請求先金融機関名_漢字 = src(6)
      t.請求先支店名_漢字 = src(7)
      t.預金者名 = src(8)
      t.登録引落金額 = src(9)
      t.顧客番号 = src(10)
      t.グループID01 = src(11)
      t.グループID02 = src(12)
      t.グループID03 = src(13)
      t.グループID04 = src(14)
      t.グループID05 = src(15)
      t.グループID06 = src(16)
      t.グループID07 = src(17)
      t.グループID08 = src(18)
      t.グループID09 = src(19)
      t.グループID10 = src(20)
      t.予備領域 = src(21)
      t.登録日 = src(22)
      t.更新日 = src(23)
      t.グループID11 = src(24)
      t.グループID12 = src(25)
      t.グループID13 = src(26)
      t.グループID14 = src(27)
      t.グループID15 = src(28)
      t.グループID16 = src(29)
      t.グループID17 = src(30)
      t.グループID18 = src(31)
      t.グループID19 = src(32)
      t.グループID20 = src(33)
    End Sub

#End Region

#Region "変換先レコードの出力"

    ''' <summary>
    ''' Nine source fields are copied. The consignor code, both kana names and the memo are always
    ''' written as empty strings, and the depositor name fills the kana payer field.
    ''' </summary>
    <Extension()>
    Public Sub Load(ByVal t As DstData, ByVal src As SrcData)
      t.委託者コード = ""
      t.金融機関コード = src.請求先金融機関コード
      t.金融機関カナ名 = ""
      t.金融機関漢字名 = src.請求先金融機関名_漢字
      t.支店コード = src.請求先支店コード
      t.支店カナ名 = ""
      t.支店漢字名 = src.請求先支店名_漢字
      t.預金種目 = src.請求先科目
      t.口座番号 = src.請求先口座番号
      t.支払人カナ名 = src.預金者名
      t.支払人漢字名 = src.請求先名称_表示用
      t.支払人コード = src.顧客番号
      t.メモ = ""
    End Sub

    ''' <summary>
    ''' Fields are joined as they are, with no quoting. A comma inside a value therefore adds a
    ''' column, and a Nothing field gives an empty column.
    ''' </summary>
    <Extension()>
    Public Function GetCsvString(ByVal t As DstData) As String
      Dim sb As New System.Text.StringBuilder()
      sb.Append(t.委託者コード).Append(",")
      sb.Append(t.金融機関コード).Append(",")
      sb.Append(t.金融機関カナ名).Append(",")
      sb.Append(t.金融機関漢字名).Append(",")
      sb.Append(t.支店コード).Append(",")
      sb.Append(t.支店カナ名).Append(",")
      sb.Append(t.支店漢字名).Append(",")
      sb.Append(t.預金種目).Append(",")
      sb.Append(t.口座番号).Append(",")
      sb.Append(t.支払人カナ名).Append(",")
      sb.Append(t.支払人漢字名).Append(",")
      sb.Append(t.支払人コード).Append(",")
      sb.Append(t.メモ)
      Return sb.ToString()
    End Function

#End Region

  End Module
End Namespace
