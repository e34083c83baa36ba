''' <summary>
''' Drives a Windows Forms converter screen: the user picks a category in a tree, chooses a
''' conversion pattern from the list that category fills, names source and destination files, and
''' runs the chosen converter. Selecting a tree node looks up the node's full path in nodeConverters
''' and fills lsvConvPattern with one row per ICsvConverter, keeping the converter object in the
''' row's Tag. btnConvert_Click later reads that Tag back from the first selected row and runs it.
''' Paths come from file dialogs, drag and drop, or typing, and are checked before Convert is
''' called. The status bar and message boxes report the error-record count or the elapsed time.
''' </summary>
Public Class frmMainTreeVersion

    '/// <summary>
    '/// Nodeに関連する設定を保持するクラス
    '/// </summary>
    Private Class NodeSetting
        ''/// <summary>
        ''/// 対象のノードに設定すべき変換クラスのリスト
        ''/// </summary>
        Public Property Converters As List(Of ICsvConverter) = New List(Of ICsvConverter)
        ''/// <summary>
        ''/// ノード選択時に選択すべきテキスト
        ''/// </summary>
        Public Property SelectedText As String

        ''' <summary>
        ''' Assigns the backing fields directly, so the passed list replaces the default empty one.
        ''' A Nothing selectedText makes trvCategory_AfterSelect select the first pattern row
        ''' instead of searching for text.
        ''' </summary>
        Public Sub New(ByVal selectedText As String, ByVal converters As List(Of ICsvConverter))
            _SelectedText = selectedText
            _Converters = converters
        End Sub
    End Class

    '    /**
    ' * ノード補集合。
    ' */
    Private nodeConverters As Dictionary(Of String, NodeSetting) = New Dictionary(Of String, NodeSetting) From {
        {
            "入出金明細",
            New NodeSetting(Nothing, New List(Of ICsvConverter) From {New Conv002001(), New Conv002002()})
        },
        {
            "その他A\その他A-1",
            New NodeSetting(Nothing, New List(Of ICsvConverter) From {New Conv002001(), New Conv002002()})
        },
        {
            "その他A\その他A-2",
            New NodeSetting(Nothing, New List(Of ICsvConverter) From {New Conv002003()})
        },
        {
            "その他B",
            New NodeSetting(Nothing, New List(Of ICsvConverter) From {New Conv003001(), New Conv003002(), New Conv0030031()})
        }
        }


    ''/// <summary>
    ''/// Load イベントハンドラ
    ''/// </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '    // フォームタイトルの設定
        Me.Text = My.Application.Info.Title

        '    // 進捗状況
        slbMessage.Text = ""

        '    // カテゴリの初期選択状態設定
        trvCategory.SelectedNode = trvCategory.Nodes.Find("入出金明細", False).First()
        ' Setting SelectedNode just above raises AfterSelect, so the pattern list is filled before
        ' the form is shown. ExpandAll then makes nested categories such as the その他A children
        ' visible.
        trvCategory.ExpandAll()
    End Sub


    ''/// <summary>
    ''/// 変換元の選択ボタンクリック処理
    ''/// </summary>
    Private Sub btnConvSrcSel_Click(sender As Object, e As EventArgs) Handles btnConvSrcSel.Click

        ' Only a non-empty path seeds the dialog's file name and folder; an empty box leaves
        ' whatever the dialog held from its last use.
        If 0 < txtConvSrcPath.Text.Length Then
            '        // 既に入力済みのパスが設定されていればそこを初期フォルダにする
            fldConvSrcFile.FileName = IO.Path.GetFileName(txtConvSrcPath.Text)
            fldConvSrcFile.InitialDirectory = IO.Path.GetDirectoryName(txtConvSrcPath.Text)
        End If
        ' Only OK replaces the text, so cancelling keeps the path already typed or dropped.
        If fldConvSrcFile.ShowDialog() = DialogResult.OK Then
            txtConvSrcPath.Text = fldConvSrcFile.FileName
        End If
    End Sub


    ''/// <summary>
    ''/// 変換先の選択ボタンクリック処理
    ''/// </summary>
    Private Sub btnConvDstSel_Click(sender As Object, e As EventArgs) Handles btnConvDstSel.Click

        ' Mirrors the source picker for the destination path.
        If 0 < txtConvDstPath.Text.Length Then
            '        // 既に入力済みのパスが設定されていればそこを初期フォルダにする
            fldConvDstFile.FileName = IO.Path.GetFileName(txtConvDstPath.Text)
            fldConvDstFile.InitialDirectory = IO.Path.GetDirectoryName(txtConvDstPath.Text)
        End If
        If fldConvDstFile.ShowDialog() = DialogResult.OK Then
            txtConvDstPath.Text = fldConvDstFile.FileName
        End If
    End Sub


    ''/// <summary>
    ''/// ヘルプ - バージョン情報選択イベントハンドラ
    ''/// </summary>
    Private Sub mitAbout_Click(sender As Object, e As EventArgs) Handles mitAbout.Click

        ' // ダイアログの表示
        Dim dialog As frmAboutBox
        dialog = New frmAboutBox
        ' Modal, so the main form stays blocked until the about box is closed.
        dialog.ShowDialog()
    End Sub


    ''/// <summary>
    ''/// 変換実行
    ''/// </summary>
    Private Sub btnConvert_Click(sender As Object, e As EventArgs) Handles btnConvert.Click

        '    // ==== 入力チェック ====
        If lsvConvPattern.SelectedItems.Count < 1 Then
            MsgBox("変換パターンが選択されていません。", MsgBoxStyle.Exclamation)
            Return
        End If

        ' The checks run from cheapest to costliest, and each failure warns and returns before
        ' anything is written.
        If txtConvSrcPath.Text.Length < 1 Then
            MsgBox("変換元が指定されていません。", MsgBoxStyle.Exclamation)
            Return
        End If
        If txtConvDstPath.Text.Length < 1 Then
            MsgBox("変換先が指定されていません。", MsgBoxStyle.Exclamation)
            Return
        End If

        If Not IO.File.Exists(txtConvSrcPath.Text) Then
            MsgBox("変換元が存在しません。", MsgBoxStyle.Exclamation)
            Return
        End If
        ' Compares the lowercased texts, so paths differing only in letter case count as the same
        ' file.
        If txtConvSrcPath.Text.ToLower() = txtConvDstPath.Text.ToLower() Then
            MsgBox("変換元と変換先に同じファイルが指定されています。", MsgBoxStyle.Exclamation)
            Return
        End If
        ' The destination file may be new, but its folder must already exist because nothing here
        ' creates it.
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(txtConvDstPath.Text)) Then
            MsgBox("変換先に指定されているフォルダが存在しません。", MsgBoxStyle.Exclamation)
            Return
        End If

        '    // 変換先ファイルが存在する場合、そのファイルにライトできるかどうか先に確認
        If IO.File.Exists(txtConvDstPath.Text) Then
            ' FileMode.Open with write access opens the existing file without truncating it, so
            ' this probe leaves the content as it was. Any exception, such as a sharing lock or a
            ' read-only file, ends the click with a warning.
            Try
                '~ 上書きチェックに引っかかってファイルを書き込めないことはまずあり得ないので
                '~    開いたあとは何も行わず終了することでその他書き込みエラーのチェックとする。
                Using s = New IO.FileStream(txtConvDstPath.Text, IO.FileMode.Open, IO.FileAccess.Write)
                End Using
            Catch ex As Exception
                MsgBox(String.Format("変換先に指定されたファイルは書き込み可能な状態ではありません。{0}他のプログラムが使用していないか確認してください。", vbCrLf), MsgBoxStyle.Exclamation)
                Return
            End Try
        End If

        '    // 形式チェック
        Dim converter As ICsvConverter
        ' Only the first selected row is used; its Tag was set to an ICsvConverter in
        ' trvCategory_AfterSelect.
        converter = CType(lsvConvPattern.SelectedItems(0).Tag, ICsvConverter)
        If Not converter.IsTargetFile(txtConvSrcPath.Text) Then
            MsgBox("変換元の形式が不正です。", MsgBoxStyle.Exclamation)
            Return
        End If

        ' // 最終確認
        Dim fName As String
        ' An existing destination gets an overwrite prompt instead of the plain one.
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not start the
        ' conversion.
        If IO.File.Exists(txtConvDstPath.Text) Then
            fName = IO.Path.GetFileName(txtConvDstPath.Text)
            If MsgBox("「" & fName & "」はすでに存在します。" & vbCrLf & "既存のファイルは上書きされますがよろしいですか？", MsgBoxStyle.OkCancel Or
                      MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then
                Return
            End If
        Else
            If MsgBox("変換処理を実行します。よろしいですか？",
                MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then
                Return
            End If
        End If

        '    // ==== 変換実行 ===
        Dim sw As Stopwatch
        sw = New Stopwatch
        sw.Start()
        ' Convert runs on the UI thread, so the cursor and the status text are set and stsMain is
        ' repainted before the form stops responding.
        Cursor.Current = Cursors.WaitCursor
        slbMessage.Text = "変換処理を行っています..."
        stsMain.Refresh()

        Try

            '        //* 変換実行します
            Dim errorCount As Integer

            ' Returns the number of records that could not be converted; zero counts as success.
            ' For example, 1234 is shown as "1,234" through the "#,##0" format.
            errorCount = converter.Convert(txtConvSrcPath.Text, txtConvDstPath.Text,
                My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName)

            ' The stopwatch is stopped only on a normal return, and its time is shown only when
            ' there were no error records.
            sw.Stop()

            Cursor.Current = Cursors.Default
            If 0 < errorCount Then
                slbMessage.Text = String.Format("変換エラーレコードあり (エラーレコード数 : {0})", errorCount.ToString("#,##0"))
                MsgBox(String.Format("変換できないレコードが {0} 件ありました。{1}ログファイルの内容を確認し、変換元を正しく修正してください。",
                    errorCount.ToString("#,##0"), vbCrLf),
                    MsgBoxStyle.Exclamation)
            Else
                slbMessage.Text = String.Format("変換処理完了 (処理時間 :  {0})", GetElapsedString(sw.Elapsed))
                MsgBox("変換処理が完了しました。", MsgBoxStyle.Information)
            End If

        Catch cex As ConvException
            ' A ConvException's own message is shown to the user. Any other exception gets the
            ' generic text pointing to the log file; both paths reset the cursor and status.
            Cursor.Current = Cursors.Default
            MsgBox(String.Format("変換処理に失敗しました。{0}{1}", vbCrLf, cex.Message), MsgBoxStyle.Exclamation)
            slbMessage.Text = "変換処理を中止しました。"

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox(String.Format("変換処理で予期しないエラーが発生しました。{0}ログファイルの内容を確認してください。", vbCrLf), MsgBoxStyle.Critical)
            slbMessage.Text = "変換処理を中止しました。"

        End Try

    End Sub


    ''/// <summary>
    ''/// 入力パス(変換元、変換先）テキストボックスDrag & Drop設定用
    ''/// </summary>
    Private Sub txtPath_DragEnter(sender As Object, e As DragEventArgs) Handles txtConvDstPath.DragEnter, txtConvSrcPath.DragEnter

        ' Copy is allowed only for a drop of exactly one file; several files or non-file data get
        ' None, so DragDrop does not fire for them.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            If (CType(e.Data.GetData(DataFormats.FileDrop, False), String()).Length = 1) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub


    ''/// <summary>
    ''/// 入力パス(変換元、変換先）テキストボックスDrag & Drop実行
    ''/// </summary>
    Private Sub txtPath_DragDrop(sender As Object, e As DragEventArgs) Handles txtConvDstPath.DragDrop, txtConvSrcPath.DragDrop

        ' sender tells which box received the drop. files(0) is present because DragEnter admitted
        ' only single-file drops.
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        If sender Is txtConvSrcPath Then
            txtConvSrcPath.Text = files(0)
        ElseIf (sender Is txtConvDstPath) Then
            txtConvDstPath.Text = files(0)
        End If
    End Sub


    ''/// <summary>
    ''/// 処理経過時間文字列の生成処理
    ''/// </summary>
    ''/// <param name="ts"></param>
    Private Function GetElapsedString(ByVal ts As TimeSpan) As String

        Dim str As String

        ' Adding ts to tick 0 (midnight of day one) lets the custom date formats extract its
        ' hours, minutes, seconds and milliseconds. The day count comes from ts.Days instead,
        ' because the date's day field starts at 1.
        Dim dt As DateTime
        dt = New DateTime(0) _
            .Add(ts)

        ' The first unit that reaches 1 leads unpadded and the smaller units are zero-padded. For
        ' example, 90.5 s gives "1 分 30.500 秒", and 26 h gives "1 日 02 時間 00 分 00.000 秒".
        If 1 <= ts.TotalDays Then
            str = ts.Days.ToString() & dt.ToString(" 日 HH 時間 mm 分 ss.fff 秒")
        ElseIf 1 <= ts.TotalHours Then
            str = dt.ToString("H 時間 mm 分 ss.fff 秒")
        ElseIf 1 <= ts.TotalMinutes Then
            str = dt.ToString("m 分 ss.fff 秒")
        Else
            str = dt.ToString("s.fff 秒")
        End If

        Return str
    End Function

    ''' <summary>
    ''' FullPath joins node texts with the tree's path separator, which is why keys look like
    ''' "その他A\その他A-1". A node with no entry, such as the parent その他A, leaves the list empty, and
    ''' Convert then warns that no pattern is selected.
    ''' </summary>
    Private Sub trvCategory_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvCategory.AfterSelect
        lsvConvPattern.SuspendLayout()

        ' Clearing first drops rows from the previous node, so a converter from another category
        ' cannot stay selectable.
        lsvConvPattern.Items.Clear()

        Dim ns As NodeSetting = Nothing
        If nodeConverters.TryGetValue(e.Node.FullPath, ns) Then
            Dim lvi As ListViewItem
            For Each c As ICsvConverter In ns.Converters
                lvi = New ListViewItem({c.SourceFormatName, c.OutputFormatName})
                lvi.Tag = c
                lsvConvPattern.Items.Add(lvi)
            Next c

            If ns.SelectedText IsNot Nothing Then
                ' FindItemWithText matches the start of an item's text without regard to case; if
                ' nothing matches, no row is selected.
                Dim li = lsvConvPattern.FindItemWithText(ns.SelectedText)
                If li IsNot Nothing Then
                    li.Selected = True
                End If
            Else
                ' Every entry in nodeConverters currently passes Nothing, so the first converter
                ' is preselected.
                If 0 < lsvConvPattern.Items.Count Then
                    lsvConvPattern.Items(0).Selected = True
                End If
            End If
        End If

        lsvConvPattern.ResumeLayout()
    End Sub

    Private Sub lsvConvPattern_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lsvConvPattern.SelectedIndexChanged
    End Sub
End Class
