' Converts a parsed CSV file record by record. Header records (type 1) are kept in recSrcHeader,
' and each data record (type 2) is loaded and combined with the latest header into recDstData,
' then written as one output CSV line. Trailer and end records (8, 9) produce nothing.
' ConvertInitial writes the column title line, and IsTargetHeader recognizes the header by its
' field count and type.
Imports BrimeNix.Record.Rec006001

''' <summary>
''' 「005001 - 新形式 - 口座振替済通知」→「006001 - 旧形式 - 口座振替済通知」
''' </summary>
Public Class Conv006001
    Inherits BaseCsvConverter

    ''' <summary>
    ''' These record objects are reused for every record, and the header stays loaded between calls,
    ''' so each data record is paired with the most recent header.
    ''' </summary>
    Private recSrcHeader As New Record.Rec006001.SrcHeader
    Private recSrcData As New Record.Rec006001.SrcData
    Private recSrcTrailer As New Record.Rec006001.SrcTrailer
    Private recSrcEnd As New Record.Rec006001.SrcEnd
    Private recDstData As New Record.Rec006001.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "口座振替・集金代行振替結果ファイル 新形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "旧形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As System.IO.StreamWriter)
        sw.WriteLine("ﾃﾞｰﾀ区分,種別ｺｰﾄﾞ,ｺｰﾄﾞ区分,委託者ｺｰﾄﾞ,委託者名,引落日,取引銀行番号,取引銀行名,取引支店番号,取引支店名,預金種目,口座番号,ﾃﾞｰﾀ区分,引落銀行番号,引落銀行名,引落支店番号,引落支店名,預金種目,口座番号,預金者名,引落金額,新規ｺｰﾄﾞ,顧客番号,振替結果ｺｰﾄﾞ")
    End Sub


    Protected Overrides Sub ConvertRecord(ByVal sw As System.IO.StreamWriter, ByVal fields() As String, ByVal recNo As Integer)
        ' Record type codes other than 1, 2, 8 and 9 are ignored without error.
        Select Case fields(0)
            Case "1" '1:ヘッダー部
                If fields.Length <> 10 Then
                    Throw New ConvDataException("ヘッダレコードの項目数が不正です")
                End If
                recSrcHeader.Load(fields)
            Case "2" 'データ部
                If fields.Length <> 12 Then
                    Throw New ConvDataException("データレコードの項目数が不正です")
                End If

                ' Any other exception from loading is wrapped in a ConvDataException with the same
                ' message, so callers only need to handle that one type.
                Try
                    recSrcData.Load(fields)
                    recDstData.Load(recSrcHeader, recSrcData)
                Catch ex2 As ConvDataException
                    Throw ex2
                Catch ex As Exception
                    Throw New ConvDataException(ex.Message, ex)
                End Try

                sw.WriteLine(recDstData.GetCsvString)
            Case "8"
                'trailer: no process
            Case "9"
        End Select

    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As System.IO.StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        If headFields.Length <> 10 Then
            Return False
        Else
            Dim chk() = { _
                New With {.index = 0, .itemString = "1"} _
            }
            For Each item In chk
                If item.itemString <> headFields(item.index) Then Return False
            Next
            Return True
        End If
    End Function
End Class
