Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports BrimeNix.Tests.Conversion

''' <summary>
''' The main window as a user drives it: the pattern list, the about box, the file dialogs, dropped
''' files, and 変換実行 with each message box answered OK.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Searches the whole control tree and returns the first match; with no match, indexing the
    ''' empty result throws.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal fm As Form, ByVal name As String) As T
        Return DirectCast(fm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Runs an action of the main window and hands each window it opens to answer, which must
    ''' close it.
    ''' </summary>
    Private Shared Sub Answering(ByVal fm As Form, ByVal answer As Action(Of Form), ByVal action As Action)
        ' A Windows Forms timer ticks on the UI thread, so it still fires while action runs a
        ' modal dialog's message loop; disposing it when action returns stops the answering.
        Using t As New Timer With {.Interval = 20}
            AddHandler t.Tick,
                Sub()
                    ' The list is copied before answering because closing a form changes
                    ' Application.OpenForms; a window answer leaves open would be answered again
                    ' on the next tick.
                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot fm AndAlso x.Visible).ToList()
                        answer(f)
                    Next
                End Sub
            t.Start()
            action()
        End Using
    End Sub

    ''' <summary>
    ''' Fills the window, presses 変換実行 and answers every message box with OK, returning the
    ''' messages in the order shown. The text is read from Mono's message box form.
    ''' </summary>
    Private Shared Function RunConvert(ByVal fm As frmMain, ByVal pattern As Integer, ByVal src As String, ByVal dst As String) As List(Of String)
        Dim shown As New List(Of String)
        ' By the list order tested below, pattern 3 is the payroll amount file from old to new and
        ' 0 the 全銀 statement.
        Find(Of ComboBox)(fm, "cboConvPattern").SelectedIndex = pattern
        Find(Of TextBox)(fm, "txtConvSrcPath").Text = src
        Find(Of TextBox)(fm, "txtConvDstPath").Text = dst
        Answering(fm,
            Sub(box)
                ' Mono's message box keeps its text in a private field, read by reflection before
                ' the box is closed.
                shown.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                ' Every box, question or notice, is answered with its OK button, so confirmations
                ' are accepted.
                box.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
            End Sub,
            AddressOf Find(Of Button)(fm, "btnConvert").PerformClick)
        Return shown
    End Function

    Private Shared Function Status(ByVal fm As frmMain) As String
        ' The first status strip item holds the outcome text, and it stays empty when a run is
        ' stopped by the input checks.
        Return Find(Of StatusStrip)(fm, "stsMain").Items(0).Text
    End Function

    <Fact>
    Public Sub PatternListOffersEveryConversionFirstSelected()
        Using fm As New frmMain
            fm.Show()
            Dim cbo = Find(Of ComboBox)(fm, "cboConvPattern")
            Assert.Equal({
                "入出金明細照会[全銀] 新形式 ⇒ 旧形式",
                "入出金明細照会[ANSER] 新形式 ⇒ 旧形式",
                "総合振込金額ファイル 旧形式 ⇒ 新形式",
                "給与・賞与振込金額ファイル 旧形式 ⇒ 新形式",
                "口座振替金額ファイル 旧形式 ⇒ 新形式",
                "総合振込振込先ファイル 旧形式 ⇒ 新形式",
                "給与・賞与振込振込先ファイル 旧形式 ⇒ 新形式",
                "口座振替請求先ファイル 旧形式 ⇒ 新形式",
                "集金代行請求先ファイル 旧形式 ⇒ 新形式",
                "総合振込振込先ファイル 新形式 ⇒ 旧形式",
                "給与・賞与振込振込先ファイル 新形式 ⇒ 旧形式",
                "口座振替・集金代行請求先ファイル 新形式 ⇒ 旧形式",
                "振込入金明細照会[全銀] 新形式 ⇒ 旧形式",
                "口座振替・集金代行振替結果ファイル 新形式 ⇒ 旧形式"},
                cbo.Items.Cast(Of Object).Select(Function(i) cbo.GetItemText(i)))
            ' The first pattern is preselected when the window opens.
            Assert.Equal(0, cbo.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub AboutMenuOpensTheVersionDialogAndOkClosesIt()
        Using fm As New frmMain
            fm.Show()
            Dim texts As String() = Nothing
            Answering(fm,
                Sub(about)
                    texts = {Find(Of Label)(about, "lblTitle").Text, Find(Of Label)(about, "lblVersion").Text}
                    Find(Of Button)(about, "btnOK").PerformClick()
                End Sub,
                AddressOf fm.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).Single().DropDownItems(0).PerformClick)
            ' The about box's title label matches the main window's caption.
            Assert.Equal(fm.Text, texts(0))
            Assert.StartsWith("バージョン 1.0.0", texts(1))
            ' After OK no about box remains among open forms, so it is closed, not merely hidden.
            Assert.Empty(Application.OpenForms.OfType(Of frmAboutBox))
        End Using
    End Sub

    <Fact>
    Public Sub BrowseButtonsFillThePathsFromTheFileDialogs()
        Dim c As New Conversion("42,7,ﾀﾅｶ,1500")
        Using fm As New frmMain
            fm.Show()
            ' Each tuple: browse button, path box, file to pick, and the caption of the dialog's
            ' accept button.
            For Each item In {("btnConvSrcSel", "txtConvSrcPath", c.SrcPath, "Open"), ("btnConvDstSel", "txtConvDstPath", c.DstPath, "Save")}
                Answering(fm,
                    Sub(dialog)
                        ' Mono's file dialog: type the name into its file name box and accept.
                        dialog.Controls.OfType(Of ComboBox).Single(Function(b) b.GetType() Is GetType(ComboBox) AndAlso b.DropDownStyle = ComboBoxStyle.DropDown).Text = item.Item3
                        dialog.Controls.OfType(Of Button).Single(Function(b) b.Text = item.Item4).PerformClick()
                    End Sub,
                    AddressOf Find(Of Button)(fm, item.Item1).PerformClick)
                Assert.Equal(item.Item3, Find(Of TextBox)(fm, item.Item2).Text)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Drags files over a path box as the framework does: DragEnter sets the effect, and DragDrop
    ''' follows only when the effect is not None.
    ''' </summary>
    Private Shared Function Drop(ByVal box As TextBox, ParamArray files() As String) As DragDropEffects
        ' Key state and position are zero; all effects are allowed and the effect starts as None,
        ' so only the handler can enable the drop.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        ' OnDragEnter and OnDragDrop are protected, so they are invoked through reflection on
        ' Control.
        Dim raise = Sub(name As String) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {e})
        raise("OnDragEnter")
        If e.Effect <> DragDropEffects.None Then raise("OnDragDrop")
        Return e.Effect
    End Function

    <Fact>
    Public Sub DroppingOneFileFillsThePathBox()
        Using fm As New frmMain
            fm.Show()
            For Each name In {"txtConvSrcPath", "txtConvDstPath"}
                Dim box = Find(Of TextBox)(fm, name)
                ' A single file gives Copy and its path; two files give None, so DragDrop never
                ' runs and the earlier path stays.
                Assert.Equal(DragDropEffects.Copy, Drop(box, "/data/in.csv"))
                Assert.Equal("/data/in.csv", box.Text)
                Assert.Equal(DragDropEffects.None, Drop(box, "/data/a.csv", "/data/b.csv"))
                Assert.Equal("/data/in.csv", box.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ConvertButtonConvertsTheChosenFile()
        Dim c As New Conversion("42,7,ﾀﾅｶ,1500", "5,8,ｻﾄｳ,300")
        Using fm As New frmMain
            fm.Show()
            ' The destination does not exist yet, so the plain confirmation is shown, followed by
            ' the completion notice.
            Assert.Equal({"変換処理を実行します。よろしいですか？", "変換処理が完了しました。"}, RunConvert(fm, 3, c.SrcPath, c.DstPath))
            Assert.Equal({"0000000042,0000001500", "0000000005,0000000300"}, File.ReadAllLines(c.DstPath, SJIS))
            ' The status line starts with the completion text followed by the elapsed time.
            Assert.StartsWith("変換処理完了 (処理時間 :  ", Status(fm))
        End Using
    End Sub

    <Fact>
    Public Sub ConvertButtonChecksTheInputBeforeConverting()
        Dim c As New Conversion("42,7,ﾀﾅｶ,1500")
        Dim missing = Path.Combine(c.Dir, "missing.csv")
        Using fm As New frmMain
            fm.Show()
            ' Each case shows exactly one message and converts nothing; the same-file check
            ' ignores case, as the upper-cased destination shows.
            For Each item In {
                    ("", c.DstPath, "変換元が指定されていません。"),
                    (c.SrcPath, "", "変換先が指定されていません。"),
                    (missing, c.DstPath, "変換元が存在しません。"),
                    (c.SrcPath, c.SrcPath.ToUpper(), "変換元と変換先に同じファイルが指定されています。"),
                    (c.SrcPath, Path.Combine(c.Dir, "none", "dst.csv"), "変換先に指定されているフォルダが存在しません。")}
                Assert.Equal({item.Item3}, RunConvert(fm, 3, item.Item1, item.Item2))
            Next
            ' The pattern's format check: a payroll amount file is no 全銀 statement.
            Assert.Equal({"変換元の形式が不正です。"}, RunConvert(fm, 0, c.SrcPath, c.DstPath))
            ' The format check comes before the confirmation, since its message is the only one,
            ' and no destination file is created.
            Assert.False(File.Exists(c.DstPath))
            Assert.Equal("", Status(fm))
        End Using
    End Sub

    <Fact>
    Public Sub ConvertButtonReportsRejectedRecordsAndAbortedRuns()
        Dim c As New Conversion("42,7,ﾀﾅｶ,1500", "43,7,ｽｽﾞｷ", "5,8,ｻﾄｳ,300")
        ' An existing destination turns the first question into the overwrite warning naming the
        ' file.
        File.WriteAllText(c.DstPath, "old")
        Using fm As New frmMain
            fm.Show()
            Assert.Equal({
                "「dst.csv」はすでに存在します。" & vbNewLine & "既存のファイルは上書きされますがよろしいですか？",
                "変換できないレコードが 1 件ありました。" & vbNewLine & "ログファイルの内容を確認し、変換元を正しく修正してください。"},
                RunConvert(fm, 3, c.SrcPath, c.DstPath))
            ' The old content is replaced; the short record is skipped and reported in the count.
            Assert.Equal({"0000000042,0000001500", "0000000005,0000000300"}, File.ReadAllLines(c.DstPath, SJIS))
            Assert.Equal("変換エラーレコードあり (エラーレコード数 : 1)", Status(fm))

            File.WriteAllLines(c.SrcPath, {"42,7,ﾀﾅｶ,1500", """4""3,7,ｽｽﾞｷ,1"}, SJIS)
            Dim shown = RunConvert(fm, 3, c.SrcPath, c.DstPath)
            ' The unreadable second line aborts the run; earlier messages precede the failure
            ' notice, hence Last.
            Assert.Equal("変換処理に失敗しました。" & vbNewLine & "詳細についてはログファイルを確認してください。", shown.Last())
            Assert.Equal("変換処理を中止しました。", Status(fm))
        End Using
    End Sub

End Class
