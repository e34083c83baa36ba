' Input record of four string fields with no behaviour of its own.
Namespace Record.Rec002002
    Public Class SrcData

        Public 従業員コード1 As String

        Public 従業員コード2 As String

        Public 従業員カナ名称 As String

        Public 振込金額 As String

    End Class
End Namespace
