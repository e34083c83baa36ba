' Converts one delimited input file into CSV rows in an older layout, writing one output row per
' data record. ConvertInitial writes the column-title line, and ConvertRecord handles each record.
' A record starting with "1" is stored in recSrcHeader and merged into every later record starting
' with "2", so a header must come before its data; all other record kinds are skipped.
' IsTargetHeader accepts a file only when its first record has 18 fields beginning "1" and "03".
Imports System.IO
Imports BrimeNix.Record.Rec001001

Public Class Conv001001
    Inherits BaseCsvConverter

    ''' <summary>入力用 ヘッダレコード</summary>
    Private recSrcHeader As New Record.Rec001001.SrcHeader
    ''' <summary>入力用 データレコード</summary>
    Private recSrcData As New Record.Rec001001.SrcData
    ''' <summary>入力用 トレーラレコード</summary>
    Private recSrcTrailer As New Record.Rec001001.SrcTrailer
    ''' <summary>入力用 エンドレコード</summary>
    Private recSrcEnd As New Record.Rec001001.SrcEnd
    ''' <summary>出力用 データレコード</summary>
    Private recDstData As New Record.Rec001001.DstData


    '' <summary>入力形式名</summary>
    Public Overrides ReadOnly Property SourceFormatName As String
        Get
            Return "入出金明細照会[全銀] 新形式"
        End Get
    End Property

    '' <summary>出力形式名</summary>
    Public Overrides ReadOnly Property OutputFormatName As String
        Get
            Return "旧形式"
        End Get
    End Property

    '' <summary>単一ファイル変換の前処理</summary>
    Protected Overrides Sub ConvertInitial(sw As StreamWriter)
        sw.WriteLine("ﾃﾞｰﾀ区分,種別ｺｰﾄﾞ,ｺｰﾄﾞ区分,作成日,勘定日(自),勘定日(至),銀行ｺｰﾄﾞ,銀行名,支店ｺｰﾄﾞ,支店名,預金種目,口座番号,口座名,貸越区分,通帳・証書区分,取引前残高,ﾃﾞｰﾀ区分,照会番号,勘定日,預入・払出日,入払区分,取引区分,取引金額,うち他店券金額,交換呈示日,不渡返還日,手形・小切手区分,手形・小切手番号,僚店番号,振込依頼人ｺｰﾄﾞ,振込依頼人名または契約者番号,仕向銀行名,仕向店名,摘要内容,EDI情報")
    End Sub

    '' <summary>レコード単位の変換処理</summary>
    Protected Overrides Sub ConvertRecord(sw As StreamWriter, fields() As String, recNo As Integer)

        Select Case fields(0)
            Case "1"
                ' Header records must have exactly 18 fields, and nothing is written for them.
                If fields.Length <> 18 Then Throw New ConvDataException("ヘッダレコードの項目数が不正です")
                recSrcHeader.Load(fields)
                Return
            Case "2"
                ' Dataレコードの処理に進む
            Case Else
                ' Data以外のレコードの場合は無視する
                Return
        End Select

        ' dataレコードの時はカラム数が異なる
        If fields.Length <> 20 Then Throw New ConvDataException("データレコードの項目数が不正です")

        ' Any failure other than ConvDataException is rewrapped as one, with the original kept as
        ' the inner exception.
        Try
            recSrcData.Load(fields)

            ' Uses the most recently loaded header; a data record before any header gets the newly
            ' constructed header's values.
            recDstData.Load(recSrcHeader, recSrcData)

        Catch ex As ConvDataException
            Throw ex
        Catch ex As Exception
            Throw New ConvDataException(ex.Message, ex)
        End Try

        ' Written only after both loads succeed, so a bad record adds no partial line.
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    '' <summary>単一ファイル変換の後処理</summary>
    Protected Overrides Sub ConvertFinal(sw As StreamWriter)
        'Do Nothing
    End Sub

    ''' <summary>対象ファイルかどうかを判定する共通メソッド</summary>
    ''' <param name="headFields">ファイルのヘッダーレコードの項目配列 (CSVはレコードの先頭行)</param>
    Protected Overrides Function IsTargetHeader(headFields() As String) As Boolean

        If headFields.Length <> 18 Then Return False
        ' Index 0 must be "1" and index 1 must be "03"; any mismatch rejects the file.
        For Each item In {New With {.index = 0, .itemString = "1"}, New With {.index = 1, .itemString = "03"}}
            If item.itemString <> headFields(item.index) Then Return False
        Next

        Return True
    End Function

End Class
