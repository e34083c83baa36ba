' Converts a 13-column statement CSV in the new layout into the old layout. IsTargetHeader
' recognises the source title row by its labels, and each later row is parsed into recSrcData,
' from which two output records are derived. The output header line is built from a data row's
' 照会口座 and SystemDate and is written once, before the first data line. mFlgHeaderWrite guards that
' single write, and ConvertInitial clears it. Every converted row then adds one data line.
Imports BrimeNix.Record.Rec001002

''' <summary>
''' 入出金明細照会[ANSER] 新形式 (2013年05月頃) ⇒ 旧形式 (～2013年04月頃)
''' </summary>
Public Class Conv001002
    Inherits BaseCsvConverter

    ''' <summary>
    ''' These three records are reused for every row. Each Load sets or clears all of their fields,
    ''' so no value from a previous row is carried over.
    ''' </summary>
    Private recSrcData As New Record.Rec001002.SrcData
    Private recDstHeader As New Record.Rec001002.DstHeader
    Private recDstData As New Record.Rec001002.DstData
    ''' <summary>
    ''' Becomes True once the output header line has been written, and is cleared in ConvertInitial.
    ''' </summary>
    Private mFlgHeaderWrite As Boolean

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "入出金明細照会[ANSER] 新形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "旧形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(sw As System.IO.StreamWriter)
        Me.mFlgHeaderWrite = False
    End Sub

    Protected Overrides Sub ConvertRecord(sw As System.IO.StreamWriter, fields() As String, recNo As Integer)
        ' Only rows numbered 2 and above are converted, and lower numbers produce no output. A
        ' converted row must have exactly 13 fields.
        If 2 <= recNo Then
            If fields.Length <> 13 Then
                Throw New ConvDataException("データレコードの項目数が不正です")
            End If
            ' A ConvDataException from the loaders already names the failing item and is rethrown.
            ' Any other exception is wrapped, so callers see a single exception type.
            Try
                recSrcData.Load(fields)
                recDstHeader.Load(recSrcData, Me.SystemDate)
                recDstData.Load(recSrcData)
            Catch ex As ConvDataException
                Throw ex
            Catch ex As Exception
                Throw New ConvDataException(ex.Message, ex)
            End Try

            '' 出力済みでない場合はヘッダーを出力
            If 2 <= recNo AndAlso Me.mFlgHeaderWrite = False Then
                sw.WriteLine(recDstHeader.GetCsvString())
                Me.mFlgHeaderWrite = True
            End If

            '' データレコード書き込み
            sw.WriteLine(recDstData.GetCsvString())
        End If
    End Sub

    Protected Overrides Sub ConvertFinal(sw As System.IO.StreamWriter)
        ''Nothing
    End Sub

    Protected Overrides Function IsTargetHeader(headFields() As String) As Boolean
        ' Matching is exact and by position. All 13 labels must be equal, including the full-width
        ' parentheses of （起算日）. Any other field count or any differing label rejects the header.
        If headFields.Length <> 13 Then Return False
        For Each cnd As Item(Of Integer, String) In {
            New Item(Of Integer, String)(0, "照会口座"),
            New Item(Of Integer, String)(1, "番号"),
            New Item(Of Integer, String)(2, "勘定日"),
            New Item(Of Integer, String)(3, "（起算日）"),
            New Item(Of Integer, String)(4, "出金金額（円）"),
            New Item(Of Integer, String)(5, "入金金額（円）"),
            New Item(Of Integer, String)(6, "小切手区分"),
            New Item(Of Integer, String)(7, "残高（円）"),
            New Item(Of Integer, String)(8, "取引区分"),
            New Item(Of Integer, String)(9, "明細区分"),
            New Item(Of Integer, String)(10, "金融機関名"),
            New Item(Of Integer, String)(11, "支店名"),
            New Item(Of Integer, String)(12, "摘要")
        }
            If cnd.itemString <> headFields(cnd.index) Then Return False
        Next
        Return True
    End Function
End Class
