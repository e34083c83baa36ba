' Defines the record shapes and extension methods for the Conv001002 conversion. SrcData takes one
' 13-column source row by position, DstHeader and DstData are built from it, and GetCsvString
' turns each of them into one output line. The output Load methods first clear every field, then
' set fields one by one while remembering the current item name, so a failure is rethrown as a
' ConvDataException naming that item. Text fields are brought to fixed widths with PadRightB or
' PadLeftB, and amounts are formatted with ToKingaku. Where a value is absent, a run of spaces of
' the same width is used instead.
Namespace Record.Rec001002
Public Class SrcData
    Public 照会口座 As String
    Public 番号 As String
    Public 勘定日 As String
    Public 起算日 As String
    Public 出金金額 As String
    Public 入金金額 As String
    Public 小切手区分 As String
    Public 残高 As String
    Public 取引区分 As String
    Public 明細区分 As String
    Public 金融機関名 As String
    Public 支店名 As String
    Public 摘要 As String
End Class
Public Class DstHeader
    Public データ区分1 As String
    Public 作成日 As String
    Public 店舗名 As String
    Public 科目名 As String
    Public 口座番号 As String
    Public 名義人 As String
End Class
Public Class DstData
    Public データ区分2 As String
    Public 通帳データ項目01 As String
    Public 通帳データ項目02 As String
    Public 通帳データ項目03 As String
    Public 通帳データ項目04 As String
    Public 通帳データ項目05 As String
End Class

Module Extensions

    ''' <summary>
    ''' Copies the 13 columns by position without any checks. src needs at least 13 elements, or an
    ''' IndexOutOfRangeException results.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As SrcData, src() As String)
        t.照会口座 = src(0)
        t.番号 = src(1)
        t.勘定日 = src(2)
        t.起算日 = src(3)
        t.出金金額 = src(4)
        t.入金金額 = src(5)
        t.小切手区分 = src(6)
        t.残高 = src(7)
        t.取引区分 = src(8)
        t.明細区分 = src(9)
        t.金融機関名 = src(10)
        t.支店名 = src(11)
        t.摘要 = src(12)
    End Sub

    ''' <summary>
    ''' All fields are cleared first, so a failure part-way through leaves blanks rather than values
    ''' from an earlier row.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As DstHeader, src As SrcData, createDate As Date)
        '' 例外用項目名を保存
        Dim itemName As String = Nothing
        Try
            t.データ区分1 = ""
            t.作成日 = ""
            t.店舗名 = ""
            t.科目名 = ""
            t.口座番号 = ""
            t.名義人 = ""

            itemName = "データ区分1"
            t.データ区分1 = "1"
            itemName = "作成日"
            t.作成日 = createDate.ToString("yyyyMMdd")
            '' 情報分割 (例)NAME" 普通預金　123456"
            Dim accountParts() As String = src.照会口座.Split(" "c)
            '' 店舗名
            itemName = "店舗名"
            ' 照会口座 is split on half-width spaces into name, subject and number parts. For example,
            ' "本店（当座） 普通 1234567" gives "本店（当座）", "普通" and "1234567". The split runs while
            ' itemName is still 作成日, so a failure there is reported under that name.
            If 1 <= accountParts.Length Then
                ' Full-width （ is replaced by ( so that one IndexOf finds either form. Only the
                ' text before it is kept, so the example gives 本店.
                accountParts(0) = accountParts(0).Replace("（", "(")
                If 0 <= accountParts(0).IndexOf("(") Then
                    t.店舗名 = Microsoft.VisualBasic.Left(accountParts(0), accountParts(0).IndexOf("("))
                Else
                    t.店舗名 = accountParts(0)
                End If
                ' Padded to 60 so the column has a fixed width. The Else branch gives the same
                ' width in spaces.
                t.店舗名 = t.店舗名.PadRightB(60)
            Else
                t.店舗名 = StrDup(60, " "c)
            End If
            '' 科目名
            itemName = "科目名"
            If 2 <= accountParts.Length Then
                ' The second part gets 預金 appended, so 普通 becomes 普通預金, and the result is padded
                ' to 20.
                t.科目名 = String.Format("{0}預金", accountParts(1)).PadRightB(20)
            Else
                t.科目名 = StrDup(20, " "c)
            End If
            '' 口座番号
            itemName = "口座番号"
            If 3 <= accountParts.Length Then
                t.口座番号 = accountParts(2).PadRightB(10)
            Else
                t.口座番号 = StrDup(10, " "c)
            End If
            '' 名義人
            itemName = "名義人"
            ' No source column supplies the holder name, so this is always 48 spaces.
            t.名義人 = StrDup(48, " "c)

        Catch ex As ConvDataException
            Throw ex
        Catch ex As Exception
            Throw New ConvDataException(String.Format("項目[{0}]の値設定に失敗。{1}", itemName, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Builds one passbook-style line from a source row. Any date or amount problem becomes a
    ''' ConvDataException that names the item being set.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Load(t As DstData, src As SrcData)
        '' 例外用項目名を保存
        Dim itemName As String = Nothing
        Try
            t.データ区分2 = ""
            t.通帳データ項目01 = ""
            t.通帳データ項目02 = ""
            t.通帳データ項目03 = ""
            t.通帳データ項目04 = ""
            t.通帳データ項目05 = ""

            itemName = "データ区分2"
            t.データ区分2 = "2"
            '' 月日
            itemName = "通帳データ項目01"
            If Not String.IsNullOrEmpty(src.勘定日) Then
                ' Drops the first five characters, so a yyyy/MM/dd style value leaves MM/dd. A
                ' value shorter than 5 characters throws and is reported under 通帳データ項目01.
                t.通帳データ項目01 = src.勘定日.Substring(5)
            End If
            '' 項目名
            itemName = "通帳データ項目02"
            ' The label is the first non-empty value among 明細区分, 摘要 and 取引区分, in that order,
            ' padded to 20. If all three are empty, it is 20 spaces.
            If Not String.IsNullOrEmpty(src.明細区分) Then
                t.通帳データ項目02 = src.明細区分.PadRightB(20)
            ElseIf Not String.IsNullOrEmpty(src.摘要) Then
                t.通帳データ項目02 = src.摘要.PadRightB(20)
            ElseIf Not String.IsNullOrEmpty(src.取引区分) Then
                t.通帳データ項目02 = src.取引区分.PadRightB(20)
            Else
                t.通帳データ項目02 = StrDup(20, " "c)
            End If
            '' 通帳金額のセット
            If Not String.IsNullOrEmpty(src.出金金額) Then
                ' A withdrawal puts the amount in 項目03 and the value-date note in 項目04, while a
                ' deposit swaps the two. When both amounts are set, the withdrawal branch wins.
                itemName = "通帳データ項目03"
                t.通帳データ項目03 = src.出金金額.ToKingaku(24)
                itemName = "通帳データ項目04"
                If Not String.IsNullOrEmpty(src.起算日) Then
                    ' Characters 5–6 and 8–9 of 起算日 give the month and day, so a yyyy/MM/dd value
                    ' yields ｷｻﾝﾋﾞMM-DD, left-padded to 24. A shorter 起算日 throws and is reported
                    ' under the item currently named.
                    t.通帳データ項目04 = String.Format("ｷｻﾝﾋﾞ{0}-{1}", src.起算日.Substring(5, 2), src.起算日.Substring(8, 2)).PadLeftB(24)
                Else
                    t.通帳データ項目04 = StrDup(24, " "c)
                End If
            ElseIf Not String.IsNullOrEmpty(src.入金金額) Then
                itemName = "通帳データ項目03"
                If Not String.IsNullOrEmpty(src.起算日) Then
                    t.通帳データ項目03 = String.Format("ｷｻﾝﾋﾞ{0}-{1}", src.起算日.Substring(5, 2), src.起算日.Substring(8, 2)).PadLeftB(24)
                Else
                    t.通帳データ項目03 = StrDup(24, " "c)
                End If
                itemName = "通帳データ項目04"
                t.通帳データ項目04 = src.入金金額.ToKingaku(24)
            Else
                ' Having neither amount set is a data error. As a ConvDataException, it passes
                ' through the catch below unchanged.
                Throw New ConvDataException("出金金額,入金金額のいずれも設定されていません。", Nothing)
            End If
            '' 残高
            itemName = "通帳データ項目05"
            ' The balance is formatted to width 18 whichever amount was set. Its failure is
            ' reported under 通帳データ項目05.
            t.通帳データ項目05 = src.残高.ToKingaku(18)

        Catch ex As ConvDataException
            Throw ex
        Catch ex As Exception
            Throw New ConvDataException(String.Format("項目[{0}]の値設定に失敗。{1}", itemName, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Joins the six header fields with commas and no quoting. The fixed widths come from the
    ''' padding done in Load.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetCsvString(t As DstHeader) As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(t.データ区分1).Append(",")
        sb.Append(t.作成日).Append(",")
        sb.Append(t.店舗名).Append(",")
        sb.Append(t.科目名).Append(",")
        sb.Append(t.口座番号).Append(",")
        sb.Append(t.名義人)
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' データ区分2 is written bare, and each of the five 通帳データ fields is wrapped in double quotes with
    ''' its value as it stands.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetCsvString(t As DstData) As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(t.データ区分2).Append(",")
        sb.Append("""").Append(t.通帳データ項目01).Append("""").Append(",")
        sb.Append("""").Append(t.通帳データ項目02).Append("""").Append(",")
        sb.Append("""").Append(t.通帳データ項目03).Append("""").Append(",")
        sb.Append("""").Append(t.通帳データ項目04).Append("""").Append(",")
        sb.Append("""").Append(t.通帳データ項目05).Append("""")
        Return sb.ToString()
    End Function

End Module
End Namespace
