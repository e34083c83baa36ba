' Input row; Load fills it from columns 0 to 3 in declared order.
Namespace Record.Rec002003
    Public Class SrcData

        Public 支払人コード1 As String

        Public 支払人コード2 As String

        Public 支払人カナ名称 As String

        Public 引落金額 As String

    End Class
End Namespace
