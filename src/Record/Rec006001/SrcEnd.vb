' Holds the two fields of the 006001 input's end record.
Namespace Record.Rec006001
  Public Class SrcEnd
    Public データ区分 As String
    Public ダミー As String
  End Class
End Namespace
