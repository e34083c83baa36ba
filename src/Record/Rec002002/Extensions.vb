Namespace Record.Rec002002
    Friend Module Extensions

        ''' <summary>
        ''' Needs at least four fields; fewer throws IndexOutOfRangeException.
        ''' </summary>
        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As SrcData, src As String())
            ' Elements are mapped by position only (0 code 1, 1 code 2, 2 kana name, 3 amount),
            ' and any elements past index 3 are ignored.
            t.従業員コード1 = src(0)
            t.従業員コード2 = src(1)
            t.従業員カナ名称 = src(2)
            t.振込金額 = src(3)
        End Sub

        <Runtime.CompilerServices.Extension()> _
        Public Sub Load(ByVal t As DstData, src As SrcData)
            ' Only 従業員コード1 is carried over; e.g. "42" becomes "0000000042".
            t.社員番号 = src.従業員コード1.PadLeftB(10, "0"c)
            ' The amount gets the same PadLeftB call as 社員番号, width 10 and fill "0"c; 従業員コード2 and
            ' 従業員カナ名称 are not copied at all.
            t.支払金額 = src.振込金額.PadLeftB(10, "0"c)
        End Sub

        <Runtime.CompilerServices.Extension()> _
        Public Function GetCsvString(ByVal t As DstData) As String
            Dim sb = New System.Text.StringBuilder
            ' Two columns joined by one comma, written as-is with no quoting and no line
            ' terminator.
            sb.Append(t.社員番号).Append(",")
            sb.Append(t.支払金額)
            Return sb.ToString
        End Function

    End Module

End Namespace
