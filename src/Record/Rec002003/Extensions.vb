' Reads a four-column row into SrcData, builds DstData from it, and writes a two-column
' comma-joined line, so Load(SrcData) must run before Load(DstData), which must run before
' GetCsvString.
Namespace Record.Rec002003
    Friend Module Extensions

        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As SrcData, src As String())
            t.支払人コード1 = src(0)
            t.支払人コード2 = src(1)
            t.支払人カナ名称 = src(2)
            t.引落金額 = src(3)
        End Sub

        ''' <summary>
        ''' 顧客番号 is built by passing each payer code through PadLeftB(10, "0"c) and concatenating
        ''' the results, 支払人コード1 first.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As DstData, src As SrcData)
            t.顧客番号 = src.支払人コード1.PadLeftB(10, "0"c) + src.支払人コード2.PadLeftB(10, "0"c)
            t.引落金額 = src.引落金額.PadLeftB(10, "0"c)
        End Sub

        <Runtime.CompilerServices.Extension()> _
        Public Function GetCsvString(ByVal t As DstData) As String
            Dim sb = New System.Text.StringBuilder
            sb.Append(t.顧客番号).Append(",")
            sb.Append(t.引落金額)
            Return sb.ToString
        End Function

    End Module

End Namespace
