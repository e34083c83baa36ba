' Input row, columns 0 to 4 in declared order; EDI情報 may be empty.
Namespace Record.Rec002001
    Public Class SrcData

        Public 顧客コード1 As String

        Public 顧客コード2 As String

        Public 受取人カナ名称 As String

        Public 支払金額 As String

        Public EDI情報 As String

    End Class
End Namespace
