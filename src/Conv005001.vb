' Converts a transfer-credit statement so that every output line carries its header's values.
' ConvertInitial first writes a fixed 25-column title line. ConvertRecord then dispatches on the
' first field. A header record ("1") is stored in recSrcHeader, and each data record ("2") is
' merged with the stored header and written as one line. A header must therefore come before its
' data rows, and all other record types are skipped.
Imports BrimeNix.Record.Rec005001

''' <summary>
''' 振込入金明細照会[全銀] 新形式 ⇒ 旧形式
''' </summary>
Public Class Conv005001
    Inherits BaseCsvConverter

    ''' <summary>
    ''' Holds the most recent header record. It persists across calls, so every later data row is
    ''' joined with it until another header arrives.
    ''' </summary>
    Private recSrcHeader As New Record.Rec005001.SrcHeader
    Private recSrcData As New Record.Rec005001.SrcData
    Private recSrcTrailer As New Record.Rec005001.SrcTrailer
    Private recSrcEnd As New Record.Rec005001.SrcEnd
    Private recDstData As New Record.Rec005001.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "振込入金明細照会[全銀] 新形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "旧形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(sw As System.IO.StreamWriter)
        ' There are 25 titles, matching the 13 header values plus 12 data values that
        ' DstData.GetCsvString emits in the same order.
        sw.WriteLine("ﾃﾞｰﾀ区分,種別ｺｰﾄﾞ,ｺｰﾄﾞ区分,作成日,勘定日(自),勘定日(至),銀行ｺｰﾄﾞ,銀行名,支店ｺｰﾄﾞ,支店名,預金種目,口座番号,口座名,ﾃﾞｰﾀ区分,照会番号,勘定日,起算日,金額,うち他店券金額,振込依頼人ｺｰﾄﾞ,振込依頼人名,仕向銀行名,仕向店名,取消区分,EDI情報")
    End Sub

    Protected Overrides Sub ConvertRecord(sw As System.IO.StreamWriter, fields() As String, recNo As Integer)
        ' fields(0) is the record type code. The field count is checked per type before Load reads
        ' the fields by index.
        Select Case fields(0)
            Case "1"
                If fields.Length <> 14 Then
                    Throw New ConvDataException("ヘッダレコードの項目数が不正です")
                End If
                recSrcHeader.Load(fields)

            Case "2"
                If fields.Length <> 13 Then
                    Throw New ConvDataException("データレコードの項目数が不正です")
                End If
                Try
                    recSrcData.Load(fields)
                    ' Before any header record has been loaded, the header members used here are
                    ' still unset.
                    recDstData.Load(recSrcHeader, recSrcData)
                Catch ex As ConvDataException
                    Throw ex
                Catch ex As Exception
                    Throw New ConvDataException(ex.Message, ex)
                End Try
                sw.WriteLine(recDstData.GetCsvString())

            ' Trailer, end and any other record types produce no output.
            Case Else
                '' 対象なし
        End Select
    End Sub

    Protected Overrides Sub ConvertFinal(sw As System.IO.StreamWriter)
        ''Nothing
    End Sub

    Protected Overrides Function IsTargetHeader(headFields() As String) As Boolean
        ' Accepts only a 14-field first row whose first three fields are exactly "1", "01" and
        ' "0".
        If headFields.Length <> 14 Then Return False
        For Each cnd As Item(Of Integer, String) In {New Item(Of Integer, String)(0, "1"), New Item(Of Integer, String)(1, "01"), New Item(Of Integer, String)(2, "0")}
            If cnd.itemString <> headFields(cnd.index) Then Return False
        Next
        Return True
    End Function
End Class
