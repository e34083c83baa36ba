' Converts CSV files between an old layout (旧形式) and a new one (新形式), with one converter class per
' layout and direction, all built on a shared base class. A caller can ask each converter whether
' a file's first row matches its layout by calling IsTargetFile, and then run Convert. Convert
' opens a log, the Shift_JIS source and the Shift_JIS output, in that order, and hands them to
' ConvertMain. ConvertMain calls ConvertInitial once, ConvertRecord for each parsed row, and then
' ConvertFinal. It counts rows rejected with ConvDataException and stops on any other exception.
' Each subclass checks field counts and fills its SrcData and DstData pair to write one output
' line per accepted row.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports BrimeNix.Record.Rec002001
Imports BrimeNix.Record.Rec002002
Imports BrimeNix.Record.Rec002003
Imports BrimeNix.Record.Rec003001
Imports BrimeNix.Record.Rec003002
Imports BrimeNix.Record.Rec003003
Imports BrimeNix.Record.Rec004001
Imports BrimeNix.Record.Rec004002
Imports BrimeNix.Record.Rec004003

''' <summary>
''' Template for every converter. Subclasses supply the format names, the first-row test and the
''' three stage hooks. This class owns opening files, the parser settings, logging and the wrapping
''' of errors.
''' </summary>
Public MustInherit Class BaseCsvConverter
    Implements ICsvConverter

    ''' <summary>
    ''' Returns the runtime type name, so each subclass gets its own ID without overriding it. For
    ''' example, a Conv002001 instance reports "Conv002001".
    ''' </summary>
    Public ReadOnly Property ID() As String Implements ICsvConverter.ID
        Get
            Return Me.GetType.Name
        End Get
    End Property

    Public MustOverride ReadOnly Property SourceFormatName() As String _
        Implements ICsvConverter.SourceFormatName

    Public MustOverride ReadOnly Property OutputFormatName() As String _
        Implements ICsvConverter.OutputFormatName

    ''' <summary>
    ''' Once assigned, the value stays fixed. Until then, each read returns the current clock time,
    ''' so two reads can differ.
    ''' </summary>
    Public Property SystemDate() As DateTime
        Get
            If _SystemDate.HasValue Then
                Return _SystemDate.Value
            Else
                Return DateTime.Now
            End If
        End Get
        Set(ByVal value As DateTime)
            _SystemDate = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until SystemDate is assigned, which is how the getter knows to fall back to
    ''' DateTime.Now.
    ''' </summary>
    Private _SystemDate As Nullable(Of DateTime)

    ''' <summary>
    ''' Receives the fields of the file's first row only. Returning True claims the file for this
    ''' converter.
    ''' </summary>
    Protected MustOverride Function IsTargetHeader(ByVal headFields() As String) As Boolean

    Public Function IsTargetFile(ByVal path As String) As Boolean Implements ICsvConverter.IsTargetFile
        Try
            ' The parser settings match those in Convert, so the first row splits here exactly as
            ' it will during conversion.
            Using parser As New TextFieldParser(path, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim headFields() As String

                With parser
                    .TextFieldType = FieldType.Delimited
                    .SetDelimiters(",")
                    .HasFieldsEnclosedInQuotes = True
                    .TrimWhiteSpace = True
                End With
                ' ReadFields returns Nothing for a file with no data, and reading Length on
                ' Nothing then throws, which ends in the False branch below.
                headFields = parser.ReadFields
                Return IsTargetHeader(headFields)
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of rows rejected with ConvDataException. Any failure that stops the run
    ''' surfaces as ConvException, except a failure to create the log.
    ''' </summary>
    Public Function Convert(ByVal srcPath As String, _
                            ByVal outputPath As String, _
                            ByVal logDirPath As String, _
                            ByVal logBaseName As String) _
                            As Integer Implements ICsvConverter.Convert
        Dim rtn As Integer

        rtn = 0
        Try
            ' The log is opened first so that failures opening the source or the output can still
            ' be written to it.
            Using logger As New ConvertFileLogTraceListener(logDirPath, logBaseName)
                Try
                    Using parser As New TextFieldParser( _
                                        srcPath, System.Text.Encoding.GetEncoding("shift_jis"))
                        With parser
                            .TextFieldType = FieldType.Delimited
                            .SetDelimiters(",")
                            .HasFieldsEnclosedInQuotes = True
                            .TrimWhiteSpace = True
                        End With
                        Try
                            ' The writer is opened after the parser, so if the source cannot be
                            ' opened the output file is left untouched. The False argument
                            ' overwrites any existing output instead of appending to it.
                            Using sw As New StreamWriter( _
                                                outputPath, False, System.Text.Encoding.GetEncoding("shift_jis"))
                                Try
                                    ' These lines record the formats and both paths ahead of the
                                    ' per-row messages, so every log identifies its run.
                                    logger.WriteLine(String.Format("変換元形式     : {0}", SourceFormatName))
                                    logger.WriteLine(String.Format("出力形式       : {0}", OutputFormatName))
                                    logger.WriteLine(String.Format("変換元         : {0}", srcPath))
                                    logger.WriteLine(String.Format("変換先         : {0}", outputPath))
                                    logger.WriteLine("----- CSVファイル変換処理開始 -----")
                                    rtn = ConvertMain(parser, sw, logger)
                                    logger.WriteLine("----- 変換処理終了 -----")
                                    logger.WriteLine(String.Format("変換エラーレコード数     : {0}", rtn))
                                    Return rtn
                                Catch ex As Exception
                                    logger.WriteExceptionInfo(ex)
                                    Throw New ConvException("変換処理に失敗しました。", ex)
                                End Try
                            End Using
                        Catch ex As ConvException
                            Throw ex
                        Catch ex As Exception
                            logger.WriteExceptionInfo(ex)
                            Throw New ConvException("変換先のオープン処理に失敗しました。", ex)
                        End Try
                    End Using
                Catch ex As ConvException
                    ' This rethrow keeps the inner stage's message. Other exceptions at this level
                    ' came from opening the source with TextFieldParser.
                    Throw ex
                Catch ex As Exception
                    logger.WriteExceptionInfo(ex)
                    Throw New ConvException("変換元のオープン処理に失敗しました。", ex)
                End Try
            End Using
        Catch ex As ConvException
            Throw ex
        Catch ex As Exception
            ' The log could not be created here, so nothing is logged and a plain Exception is
            ' thrown instead of ConvException.
            Throw New Exception("ログ出力準備処理に失敗しました。", ex)
        End Try
    End Function

    ''' <summary>
    ''' Drives the row loop and returns the count of rejected rows. The writer and parser stay owned
    ''' by Convert, which disposes them.
    ''' </summary>
    Private Function ConvertMain(ByVal parser As TextFieldParser, _
                                 ByVal sw As StreamWriter, _
                                 ByVal logger As ConvertFileLogTraceListener) As Integer

        ' recNo counts every physical record read, starting at 1, including any header row.
        ' readLogDt holds the raw text of the current record for the log.
        Dim recNo, errorCount As Integer
        Dim readLogDt As String
        Dim fields() As String

        recNo = 0
        readLogDt = Nothing
        errorCount = 0
        Try
            ConvertInitial(sw)
        Catch ex As Exception
            ' At this point recNo is 0 and readLogDt is Nothing, which marks the failure as
            ' happening before any row was read.
            logger.WriteRecordError(recNo, readLogDt, "変換初期処理にて予期しない例外が発生しました。変換処理を中止します。")
            logger.WriteExceptionInfo(ex)
            Throw New ConvException("変換初期処理にて予期しない例外が発生", ex)
        End Try
        While Not parser.EndOfData
            recNo += 1
            fields = Nothing
            Try
                ' The raw text is peeked before ReadFields moves past it. That way the log can
                ' show up to 300 characters of the offending line even when ReadFields throws, for
                ' example on malformed quoting.
                readLogDt = parser.PeekChars(300)
                fields = parser.ReadFields()
            Catch ex As Exception
                logger.WriteRecordError(recNo, readLogDt, "読み込み処理にて予期しない例外が発生しました。変換処理を中止します。")
                logger.WriteExceptionInfo(ex)
                Throw New ConvException("読み込み処理にて予期しない例外が発生", ex)
            End Try
            Try
                ' A ConvDataException rejects only this row. It is counted and logged, nothing is
                ' written for it, and the loop goes on. Any other exception stops the whole
                ' conversion. For example, with 10 rows of which 2 have a wrong field count, 8
                ' lines are written and 2 is returned.
                ConvertRecord(sw, fields, recNo)
            Catch ex As ConvDataException
                errorCount += 1
                logger.WriteRecordError(recNo, readLogDt, ex.Message)
            Catch ex As Exception
                logger.WriteRecordError(recNo, readLogDt, "レコード変換処理にて例外が発生しました。変換処理を中止します。")
                logger.WriteExceptionInfo(ex)
                Throw New ConvException("レコード変換処理にて予期しない例外が発生", ex)
            End Try
        End While
        Try
            ' Runs after the last row, when recNo equals the total number of records read.
            ConvertFinal(sw)
        Catch ex As Exception
            logger.WriteRecordError(recNo, readLogDt, "変換最終処理にて予期しない例外が発生しました。変換処理を中止します。")
            logger.WriteExceptionInfo(ex)
            Throw New Exception("変換最終処理にて予期しない例外が発生", ex)
        End Try
        Return errorCount
    End Function

    ''' <summary>
    ''' Called once before any row is read. This is where a converter can write a header line.
    ''' </summary>
    Protected MustOverride Sub ConvertInitial(ByVal sw As StreamWriter)

    ''' <summary>
    ''' Called for every record, with recNo starting at 1. Throwing ConvDataException rejects the
    ''' row without stopping the run.
    ''' </summary>
    Protected MustOverride Sub ConvertRecord(ByVal sw As StreamWriter, _
                                             ByVal fields() As String, _
                                             ByVal recNo As Integer)

    ''' <summary>
    ''' Called once after the last row has been handled.
    ''' </summary>
    Protected MustOverride Sub ConvertFinal(ByVal sw As StreamWriter)

End Class

''' <summary>
''' Converts rows of 4 or 5 fields. No row is skipped, so the first row is converted like every
''' other row.
''' </summary>
Public Class Conv002001
    Inherits BaseCsvConverter

    ''' <summary>
    ''' The same pair of instances is loaded for every record instead of being created per row.
    ''' </summary>
    Private recSrcData As New Record.Rec002001.SrcData
    Private recDstData As New Record.Rec002001.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "総合振込金額ファイル 旧形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "新形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)
        ' The count is checked before Load, so Load only ever sees 4 or 5 fields. Any other count
        ' rejects just this row.
        If fields.Length <> 5 AndAlso fields.Length <> 4 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        ' The source record is filled from the fields, the destination is built from the source,
        ' and one CSV line is written per accepted row.
        recSrcData.Load(fields)
        recDstData.Load(recSrcData)
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    ''' <summary>
    ''' Only the field count is tested. Any file whose first row has 4 or 5 fields is claimed.
    ''' </summary>
    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        If headFields.Length <> 5 AndAlso headFields.Length <> 4 Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

''' <summary>
''' Accepts exactly 4 fields per row and skips no rows. Its first-row test is the same as
''' Conv002003's, so a file's first row cannot tell the two apart.
''' </summary>
Public Class Conv002002
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec002002.SrcData
    Private recDstData As New Record.Rec002002.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "給与・賞与振込金額ファイル 旧形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "新形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)
        ' A row whose field count is not 4 is rejected and counted. The rows before and after it
        ' are still converted.
        If fields.Length <> 4 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        recDstData.Load(recSrcData)
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        If headFields.Length <> 4 Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

''' <summary>
''' Same shape as Conv002002, with its own record types. Every row, the first included, must have 4
''' fields.
''' </summary>
Public Class Conv002003
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec002003.SrcData
    Private recDstData As New Record.Rec002003.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "口座振替金額ファイル 旧形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "新形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)

        If fields.Length <> 4 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        recDstData.Load(recSrcData)
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        If headFields.Length <> 4 Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

''' <summary>
''' Expects a header row whose column names are checked by IsTargetHeader. ConvertRecord skips that
''' header and converts the remaining 14-field rows.
''' </summary>
Public Class Conv003001
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec003001.SrcData
    Private recDstData As New Record.Rec003001.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "総合振込振込先ファイル 旧形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "新形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)

        ' Record 1 is the header row, because ConvertMain counts from 1. It is skipped without
        ' being written or counted as an error, and since ConvertInitial writes nothing, the
        ' output has no header line.
        If recNo <= 1 Then
            Exit Sub
        End If

        ' The count must be exactly 14 to match the header columns tested below.
        If fields.Length <> 14 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        recDstData.Load(recSrcData)
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        ' The length test must come first, because it guarantees that indexes 0 to 13 exist before
        ' the loop reads them.
        If headFields.Length <> 14 Then
            Return False
        End If

        For Each item In {
            New With {.index = 0, .itemString = "金融機関ｺｰﾄﾞ"},
            New With {.index = 1, .itemString = "金融機関ｶﾅ名"},
            New With {.index = 2, .itemString = "金融機関漢字名"},
            New With {.index = 3, .itemString = "支店ｺｰﾄﾞ"},
            New With {.index = 4, .itemString = "支店ｶﾅ名"},
            New With {.index = 5, .itemString = "支店漢字名"},
            New With {.index = 6, .itemString = "預金種目"},
            New With {.index = 7, .itemString = "口座番号"},
            New With {.index = 8, .itemString = "受取人ｶﾅ名"},
            New With {.index = 9, .itemString = "受取人漢字名"},
            New With {.index = 10, .itemString = "顧客ｺｰﾄﾞ1"},
            New With {.index = 11, .itemString = "顧客ｺｰﾄﾞ2"},
            New With {.index = 12, .itemString = "振込指定区分"},
            New With {.index = 13, .itemString = "手数料区分"}}
            ' The comparison is exact and after whitespace trimming, so surrounding spaces are
            ' ignored, but the half-width characters must match exactly.
            If item.itemString <> headFields(item.index) Then
                Return False
            End If
        Next
        Return True
    End Function
End Class

''' <summary>
''' Converts 12-field rows after a header row and also checks the 預金種目 value of each row.
''' </summary>
Public Class Conv003002
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec003002.SrcData
    Private recDstData As New Record.Rec003002.DstData
    ''' <summary>
    ''' The only values 預金種目 may hold. They are compared as exact strings.
    ''' </summary>
    Private mYokinshumokuOkStr() As String = New String() {"1", "2"}

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "給与・賞与振込振込先ファイル 旧形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "新形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)

        ' Record 1 is the header row, so it is skipped without output or an error count.
        If recNo <= 1 Then
            Exit Sub
        End If

        If fields.Length <> 12 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        ' The test runs after Load and reads the loaded property. A row that fails it is counted
        ' as an error, and nothing is written for it.
        If Not mYokinshumokuOkStr.Contains(recSrcData.預金種目) Then
            Throw New ConvDataException("預金種目の値が不正です。""1""または""2""が設定さていなければなりません。")
        End If
        recDstData.Load(recSrcData)
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        ' Checking the length first guarantees that indexes 0 to 11 exist inside the loop.
        If headFields.Length <> 12 Then
            Return False
        End If
        For Each item In {
            New With {.index = 0, .itemString = "金融機関ｺｰﾄﾞ"},
            New With {.index = 1, .itemString = "金融機関ｶﾅ名"},
            New With {.index = 2, .itemString = "金融機関漢字名"},
            New With {.index = 3, .itemString = "支店ｺｰﾄﾞ"},
            New With {.index = 4, .itemString = "支店ｶﾅ名"},
            New With {.index = 5, .itemString = "支店漢字名"},
            New With {.index = 6, .itemString = "預金種目"},
            New With {.index = 7, .itemString = "口座番号"},
            New With {.index = 8, .itemString = "従業員ｶﾅ名"},
            New With {.index = 9, .itemString = "従業員漢字名"},
            New With {.index = 10, .itemString = "従業員ｺｰﾄﾞ1"},
            New With {.index = 11, .itemString = "従業員ｺｰﾄﾞ2"}}
            If item.itemString <> headFields(item.index) Then
                Return False
            End If
        Next
        Return True
    End Function
End Class

''' <summary>
''' Uses the same Rec003003 record types and header test as Conv0030032. The two differ only in the
''' "1" passed to DstData.Load.
''' </summary>
Public Class Conv0030031
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec003003.SrcData
    Private recDstData As New Record.Rec003003.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "口座振替請求先ファイル 旧形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "新形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)

        ' Record 1 is the header row and is skipped.
        If recNo <= 1 Then
            Exit Sub
        End If

        If fields.Length <> 13 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        ' The extra argument is the only difference from Conv0030032, which passes "2".
        recDstData.Load(recSrcData, "1")
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        ' Checking the length first guarantees that indexes 0 to 12 exist inside the loop.
        If headFields.Length <> 13 Then
            Return False
        End If

        For Each item In {
            New With {.index = 0, .itemString = "委託者ｺｰﾄﾞ"},
            New With {.index = 1, .itemString = "金融機関ｺｰﾄﾞ"},
            New With {.index = 2, .itemString = "金融機関ｶﾅ名"},
            New With {.index = 3, .itemString = "金融機関漢字名"},
            New With {.index = 4, .itemString = "支店ｺｰﾄﾞ"},
            New With {.index = 5, .itemString = "支店ｶﾅ名"},
            New With {.index = 6, .itemString = "支店漢字名"},
            New With {.index = 7, .itemString = "預金種目"},
            New With {.index = 8, .itemString = "口座番号"},
            New With {.index = 9, .itemString = "支払人ｶﾅ名"},
            New With {.index = 10, .itemString = "支払人漢字名"},
            New With {.index = 11, .itemString = "支払人ｺｰﾄﾞ"},
            New With {.index = 12, .itemString = "メモ"}}
            If item.itemString <> headFields(item.index) Then
                Return False
            End If
        Next
        Return True
    End Function
End Class

''' <summary>
''' Same layout as Conv0030031, but it passes "2" to DstData.Load. Because the header test is
''' identical, the first row alone cannot pick between the two classes.
''' </summary>
Public Class Conv0030032
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec003003.SrcData
    Private recDstData As New Record.Rec003003.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "集金代行請求先ファイル 旧形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "新形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)

        ' Record 1 is the header row and is skipped.
        If recNo <= 1 Then
            Exit Sub
        End If

        If fields.Length <> 13 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        recDstData.Load(recSrcData, "2")
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        ' This test is identical to Conv0030031's, so both classes claim the same files.
        If headFields.Length <> 13 Then
            Return False
        End If

        For Each item In {
            New With {.index = 0, .itemString = "委託者ｺｰﾄﾞ"},
            New With {.index = 1, .itemString = "金融機関ｺｰﾄﾞ"},
            New With {.index = 2, .itemString = "金融機関ｶﾅ名"},
            New With {.index = 3, .itemString = "金融機関漢字名"},
            New With {.index = 4, .itemString = "支店ｺｰﾄﾞ"},
            New With {.index = 5, .itemString = "支店ｶﾅ名"},
            New With {.index = 6, .itemString = "支店漢字名"},
            New With {.index = 7, .itemString = "預金種目"},
            New With {.index = 8, .itemString = "口座番号"},
            New With {.index = 9, .itemString = "支払人ｶﾅ名"},
            New With {.index = 10, .itemString = "支払人漢字名"},
            New With {.index = 11, .itemString = "支払人ｺｰﾄﾞ"},
            New With {.index = 12, .itemString = "メモ"}}
            If item.itemString <> headFields(item.index) Then
                Return False
            End If
        Next
        Return True
    End Function
End Class

''' <summary>
''' Converts in the other direction, from the new layout to the old one. It writes a header line
''' itself and skips no input row.
''' </summary>
Public Class Conv004001
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec004001.SrcData
    Private recDstData As New Record.Rec004001.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "総合振込振込先ファイル 新形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "旧形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
        ' Written once before any row. The column names are exactly the ones
        ' Conv003001.IsTargetHeader expects, so this converter's output passes that test.
        sw.WriteLine("金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,受取人ｶﾅ名,受取人漢字名,顧客ｺｰﾄﾞ1,顧客ｺｰﾄﾞ2,振込指定区分,手数料区分")
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)
        ' Every row, the first included, must have exactly 38 fields.
        If fields.Length <> 38 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        recDstData.Load(recSrcData)
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        ' Both this class and Conv004002 need 38 fields. The first field, "1" here and "2" there,
        ' is what separates them.
        If headFields.Length <> 38 Then
            Return False
        End If

        For Each item In {
            New With {.index = 0, .itemString = "1"}}
            ' Reading index 0 is safe because the length check above has already passed.
            If item.itemString <> headFields(item.index) Then
                Return False
            End If
        Next
        Return True
    End Function
End Class

''' <summary>
''' New-to-old converter for 38-field rows whose first row starts with "2". It writes the old header
''' line first.
''' </summary>
Public Class Conv004002
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec004002.SrcData
    Private recDstData As New Record.Rec004002.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "給与・賞与振込振込先ファイル 新形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "旧形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
        ' These column names are exactly the ones Conv003002.IsTargetHeader expects.
        sw.WriteLine("金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,従業員ｶﾅ名,従業員漢字名,従業員ｺｰﾄﾞ1,従業員ｺｰﾄﾞ2")
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)
        ' Every row, the first included, needs exactly 38 fields.
        If fields.Length <> 38 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        recDstData.Load(recSrcData)
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        ' The count matches Conv004001's, so the test on field 0 below is what separates the two.
        If headFields.Length <> 38 Then
            Return False
        End If
        For Each item In {
            New With {.index = 0, .itemString = "2"}}
            If item.itemString <> headFields(item.index) Then
                Return False
            End If
        Next
        Return True
    End Function
End Class

''' <summary>
''' New-to-old converter for 34-field rows. It writes the old header line and skips no input row.
''' </summary>
Public Class Conv004003
    Inherits BaseCsvConverter

    Private recSrcData As New Record.Rec004003.SrcData
    Private recDstData As New Record.Rec004003.DstData

    Public Overrides ReadOnly Property SourceFormatName() As String
        Get
            Return "口座振替・集金代行請求先ファイル 新形式"
        End Get
    End Property

    Public Overrides ReadOnly Property OutputFormatName() As String
        Get
            Return "旧形式"
        End Get
    End Property

    Protected Overrides Sub ConvertInitial(ByVal sw As StreamWriter)
        ' These column names are exactly the ones that Conv0030031 and Conv0030032 check for in a
        ' header row.
        sw.WriteLine("委託者ｺｰﾄﾞ,金融機関ｺｰﾄﾞ,金融機関ｶﾅ名,金融機関漢字名,支店ｺｰﾄﾞ,支店ｶﾅ名,支店漢字名,預金種目,口座番号,支払人ｶﾅ名,支払人漢字名,支払人ｺｰﾄﾞ,メモ")
    End Sub

    Protected Overrides Sub ConvertRecord(ByVal sw As StreamWriter, _
                                          ByVal fields() As String, _
                                          ByVal recNo As Integer)
        ' Every row, the first included, needs exactly 34 fields.
        If fields.Length <> 34 Then
            Throw New ConvDataException("データレコードの項目数が不正です")
        End If
        recSrcData.Load(fields)
        recDstData.Load(recSrcData)
        sw.WriteLine(recDstData.GetCsvString)
    End Sub

    Protected Overrides Sub ConvertFinal(ByVal sw As StreamWriter)
    End Sub

    Protected Overrides Function IsTargetHeader(ByVal headFields() As String) As Boolean
        ' Only the field count is tested. Any file whose first row has 34 fields is claimed.
        If headFields.Length <> 34 Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
