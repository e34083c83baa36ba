''' <summary>
''' 支払人情報CSVファイル ⇒ 口座振替先管理業務振込先ファイル
''' </summary>
Public Class Conv003003
    Inherits BaseCsvConverter

    ''' <summary>
    ''' The name of the accepted input format.
    ''' </summary>
    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "支払人情報CSVファイル"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "口座振替先管理業務振込先ファイル"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(sw As System.IO.StreamWriter)
    End Sub

    ''' <summary>
    ''' Writes nothing for any record it receives.
    ''' </summary>
    Protected Overrides Sub ConvertRecord(sw As System.IO.StreamWriter, fields() As String, recNo As Integer)
    End Sub

    Protected Overrides Sub ConvertFinal(sw As System.IO.StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(headFields() As String) As Boolean
        ' Returns False for every header, whatever its fields.
        Return False
    End Function
End Class
