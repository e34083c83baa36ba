' Output record; Load fills its five fields and GetCsvString writes them.
Namespace Record.Rec002001
    Public Class DstData

        Public 顧客コード1 As String

        Public 支払金額 As String

        Public 手数料負担 As String

        Public 予約領域 As String

        Public EDI情報 As String

    End Class
End Namespace
