' Output record; Load fills both fields, and GetCsvString joins them with a comma.
Namespace Record.Rec002003
    Public Class DstData

        Public 顧客番号 As String

        Public 引落金額 As String

    End Class
End Namespace
