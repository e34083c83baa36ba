' Output record of two string fields with no behaviour of its own.
Namespace Record.Rec002002
    Public Class DstData

        Public 社員番号 As String

        Public 支払金額 As String

    End Class
End Namespace
