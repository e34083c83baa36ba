' A conversion form for CSV-style files: the user picks a source path and a destination path,
' either through file dialogs or by dropping a single file on a text box, and chooses a conversion
' pattern from a combo box. The combo box is bound to mCboPatternItems, and each entry wraps one
' ICsvConverter instance. The Convert button runs a chain of path checks, then asks the selected
' converter whether the source fits its format, and then asks the user to confirm. After that it
' calls the converter synchronously and reports either the count of failed records or the elapsed
' time.
Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' 変換パターン用コンボボックスと各インターフェース実装クラスをひも付けるためのクラス
    ''' </summary>
    Private Class CboPatternItem

        ''' <summary>
        ''' Holds the converter that this combo entry represents; btnConvert_Click later reads it
        ''' back through Converter after casting the selected item.
        ''' </summary>
        Public Sub New(ByVal converter As ICsvConverter)
            _Converter = converter
        End Sub

        Private _Converter As ICsvConverter
        Public Property Converter() As ICsvConverter
            Get
                Return _Converter
            End Get
            Set(ByVal value As ICsvConverter)
                _Converter = value
            End Set
        End Property

        ''' <summary>
        ''' The combo box has no DisplayMember, so it shows this text: the converter's source format
        ''' name and output format name joined by an arrow.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("{0} ⇒ {1}", Converter.SourceFormatName, Converter.OutputFormatName)
        End Function

    End Class

    ''' <summary>
    ''' The list order is the order shown in the combo box, and element 0 is the default selection.
    ''' Each pattern keeps one converter instance, which is reused for every conversion while the
    ''' form is open.
    ''' </summary>
    Private mCboPatternItems As New List(Of CboPatternItem) _
        From {New CboPatternItem(New Conv001001), _
              New CboPatternItem(New Conv001002), _
              New CboPatternItem(New Conv002001), _
              New CboPatternItem(New Conv002002), _
              New CboPatternItem(New Conv002003), _
              New CboPatternItem(New Conv003001), _
              New CboPatternItem(New Conv003002), _
              New CboPatternItem(New Conv0030031), _
              New CboPatternItem(New Conv0030032), _
              New CboPatternItem(New Conv004001), _
              New CboPatternItem(New Conv004002), _
              New CboPatternItem(New Conv004003), _
              New CboPatternItem(New Conv005001), _
              New CboPatternItem(New Conv006001)}

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The window title comes from the assembly's Title attribute, and the status label starts
        ' out blank.
        Me.Text = My.Application.Info.Title
        slbMessage.Text = ""

        '変換パターン用コンボボックスを初期化
        cboConvPattern.DataSource = mCboPatternItems

        '初期選択を先頭要素に設定
        cboConvPattern.SelectedItem = mCboPatternItems(0)
    End Sub

    ''' <summary>
    ''' When the text box already has a path, the dialog opens on that folder with that file name
    ''' filled in. The text box changes only when the user confirms with OK.
    ''' </summary>
    Private Sub btnConvSrcSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvSrcSel.Click
        If 0 < txtConvSrcPath.Text.Length Then
            fldConvSrcFile.FileName = Path.GetFileName(txtConvSrcPath.Text)
            fldConvSrcFile.InitialDirectory = Path.GetDirectoryName(txtConvSrcPath.Text)
        End If
        If fldConvSrcFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtConvSrcPath.Text = fldConvSrcFile.FileName
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the source picker, using the destination dialog and text box.
    ''' </summary>
    Private Sub btnConvDstSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvDstSel.Click
        If 0 < txtConvDstPath.Text.Length Then
            fldConvDstFile.FileName = Path.GetFileName(txtConvDstPath.Text)
            fldConvDstFile.InitialDirectory = Path.GetDirectoryName(txtConvDstPath.Text)
        End If
        If fldConvDstFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtConvDstPath.Text = fldConvDstFile.FileName
        End If
    End Sub

    Private Sub mitAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitAbout.Click
        Dim fm As New frmAboutBox
        fm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each check shows a warning and returns, so nothing is written until every check passes and
    ''' the user confirms.
    ''' </summary>
    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        'パスが入力されていることをチェック 
        If txtConvSrcPath.Text.Length < 1 Then
            MsgBox("変換元が指定されていません。", MsgBoxStyle.Exclamation)
            Return
        End If

        If txtConvDstPath.Text.Length < 1 Then
            MsgBox("変換先が指定されていません。", MsgBoxStyle.Exclamation)
            Return
        End If

        'ファイルの存在チェック
        If Not File.Exists(txtConvSrcPath.Text) Then
            ' The source must exist. The destination may be new; it is only checked for its folder
            ' and for the read-only flag.
            MsgBox("変換元が存在しません。", MsgBoxStyle.Exclamation)
            Return
        End If

        '変換元と同じファイルが指定されていないことをチェック
        If txtConvSrcPath.Text.ToLower = txtConvDstPath.Text.ToLower Then
            ' The two paths are compared as lowercased text, so C:\A.csv and c:\a.csv count as the
            ' same file.
            MsgBox("変換元と変換先に同じファイルが指定されています。", MsgBoxStyle.Exclamation)
            Return
        End If


        'フォルダの存在チェック
        If Not Directory.Exists(Path.GetDirectoryName(txtConvDstPath.Text)) Then
            ' Path.GetDirectoryName supplies the folder part of the destination, and that folder
            ' must already exist because no folder is created here.
            MsgBox("変換先に指定されているフォルダが存在しません。", MsgBoxStyle.Exclamation)
            Return

        End If

        'ファイルが書き込み可能であることをチェック
        If File.Exists(txtConvDstPath.Text) Then
            ' A read-only destination is refused at this point rather than being left to fail
            ' inside the converter.
            Dim fileInfo As New FileInfo(txtConvDstPath.Text)
            If fileInfo.IsReadOnly Then
                MsgBox(String.Format("変換先に指定されたファイルは読み取り専用に設定されています。{0}別のファイルを指定してくだい。", vbNewLine), MsgBoxStyle.Exclamation)
                Return
            End If
        End If

        '選択された変換パターンに従いインターフェースを取り出す
        Dim converter As ICsvConverter = DirectCast(cboConvPattern.SelectedItem, CboPatternItem).Converter

        '変換元の形式が正しいことをチェック
        If Not converter.IsTargetFile(txtConvSrcPath.Text) Then
            ' The format check belongs to the selected converter, so the same file can pass for
            ' one pattern and fail for another.
            MsgBox("変換元の形式が不正です。", MsgBoxStyle.Exclamation)
            Return
        End If


        '変換開始確認処理
        If File.Exists(txtConvDstPath.Text) Then
            '出力先が存在する場合、ファイル名を切り出してアナウンスする
            Dim fileName As String = Path.GetFileName(txtConvDstPath.Text)
            ' DefaultButton2 makes Cancel the default button, so pressing Enter aborts. Any result
            ' other than OK returns without converting.
            If Not MsgBox("「" & fileName & "」はすでに存在します。" & vbNewLine & _
                          "既存のファイルは上書きされますがよろしいですか？" _
                         , MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Ok Then
                Return
            End If
        Else
            '出力先が存在しない場合、処理の実行確認のみ行う
            If Not MsgBox("変換処理を実行します。よろしいですか？" _
                         , MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Ok Then
                Return
            End If
        End If

        '所要時間をカウントするインスタンスを生成
        Dim stpwch As New Stopwatch
        '時間計測開始
        stpwch.Start()
        '変換中にマウスカーソルをビジー(砂時計)にする
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        'ステータスを変換中にメッセージに切り替え
        slbMessage.Text = "変換処理を行っています..."
        ' Convert runs on the UI thread, so the status strip is repainted here; otherwise the
        ' in-progress message would not appear until the conversion had finished.
        stsMain.Refresh()

        ' The wait cursor is reset on every path, including the success path and both catch
        ' blocks.
        Try
            '変換関数の呼び出し 
            Dim errorCount As Integer = converter.Convert(txtConvSrcPath.Text, txtConvDstPath.Text, My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName)
            '時間計測終了
            stpwch.Stop()

            ' The cursor is restored before any message box appears.
            Cursor.Current = System.Windows.Forms.Cursors.Default

            '変換済みなメッセージ出力 
            If 0 < errorCount Then
                '変換済みだが、変換できなかったレコードがある場合、終了メッセージを出しメッセージを更新
                slbMessage.Text = String.Format("変換エラーレコードあり (エラーレコード数 : {0})", errorCount.ToString("#,##0"))
                ' Convert returns the number of records it could not convert. A count of 1234 is
                ' shown as 1,234, and the elapsed time is reported only when the count is zero.
                MsgBox(String.Format("変換できないレコードが {0} 件ありました。{1}ログファイルの内容を確認し、変換元を正しく修正してください。", errorCount.ToString("#,##0"), vbNewLine), MsgBoxStyle.Exclamation)
            Else
                '変換が正常終了した場合、終了メッセージを出しメッセージを更新
                slbMessage.Text = String.Format("変換処理完了 (処理時間 :  {0})", CommonUtil.GetElapsedString(stpwch.Elapsed))
                MsgBox("変換処理が完了しました。", MsgBoxStyle.Information)
            End If

        Catch ex As ConvException
            'このトラップの発生ポイントではログへの記録は不要
            'ログにはすでに記録済み
            Cursor.Current = System.Windows.Forms.Cursors.Default
            ' The ConvException catch must come before the general Exception catch; in the reverse
            ' order the general handler would also take converter exceptions.
            MsgBox(String.Format("{0}{1}詳細についてはログファイルを確認してください。", ex.Message, vbNewLine), MsgBoxStyle.Exclamation)
            slbMessage.Text = "変換処理を中止しました。"


        Catch ex As Exception
            'この他のエラーが発生した場合は終了エラーメッセージを出下の上、メッセージを更新
            Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Any other exception shows its message with a critical icon and leaves the same
            ' status text as an aborted conversion.
            MsgBox(String.Format("変換処理で予期しないエラーが発生しました。{0}{1}", vbNewLine, ex.Message), MsgBoxStyle.Critical)
            slbMessage.Text = "変換処理を中止しました。"

        End Try

    End Sub

    '↓↓↓ ドラッグアンドドロップスニペット ↓↓↓  
    Private Sub txtPath_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles txtConvSrcPath.DragEnter, txtConvDstPath.DragEnter
        ' Only a drag that carries exactly one file gets the Copy effect. Other data, or several
        ' files, gets None, so DragDrop does not fire for them.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'ドラッグされているデータにファイルリストが含まれている場合 
            Dim fileNames = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            If fileNames.Length = 1 Then
                'ファイルひとつだけドロップされていた場合 
                e.Effect = DragDropEffects.Copy
            Else
                'ファイルが複数の場合、操作の結果がない 
                e.Effect = DragDropEffects.None
            End If
        Else
            '上記以外の場合、操作の結果がない 
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Both text boxes share this handler, and the sender decides which box receives the path.
    ''' Taking element 0 relies on DragEnter having allowed only single-file drops.
    ''' </summary>
    Private Sub txtPath_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles txtConvSrcPath.DragDrop, txtConvDstPath.DragDrop
        '渡されるファイル名はパス付きになっている 
        Dim fileNames As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        If sender Is txtConvSrcPath Then
            txtConvSrcPath.Text = fileNames(0)
        ElseIf sender Is txtConvDstPath Then
            txtConvDstPath.Text = fileNames(0)
        End If
    End Sub
    '↑↑↑ ドラッグアンドドロップスニペット ↑↑↑ 

End Class
