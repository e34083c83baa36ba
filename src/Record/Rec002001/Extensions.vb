' Turns one split input row into a comma-joined output line in three calls: Load into SrcData,
' then Load from SrcData into DstData, then GetCsvString, each reading fields the previous call
' filled.
Namespace Record.Rec002001
    Friend Module Extensions

        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As SrcData, src As String())
            t.顧客コード1 = src(0)
            t.顧客コード2 = src(1)
            t.受取人カナ名称 = src(2)
            t.支払金額 = src(3)
            ' Column 4 is optional, so a four-element row gives EDI情報 an empty string, while fewer
            ' than four elements throws IndexOutOfRangeException before this point.
            If 4 < src.Length Then
                t.EDI情報 = src(4)
            Else
                t.EDI情報 = ""
            End If
        End Sub

        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As DstData, src As SrcData)
            t.顧客コード1 = src.顧客コード1.PadLeftB(10, "0"c)
            t.支払金額 = src.支払金額.PadLeftB(10, "0"c)
            t.手数料負担 = ""
            t.予約領域 = ""
            t.EDI情報 = src.EDI情報
        End Sub

        ''' <summary>
        ''' Fields are joined by plain commas with no quoting.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Function GetCsvString(ByVal t As DstData) As String
            Dim sb = New System.Text.StringBuilder
            sb.Append(t.顧客コード1).Append(",")
            sb.Append(t.支払金額).Append(",")
            sb.Append(t.手数料負担).Append(",")
            sb.Append(t.予約領域).Append(",")
            sb.Append(t.EDI情報)
            Return sb.ToString
        End Function

    End Module
End Namespace
