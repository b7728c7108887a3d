''' <summary>
''' Runs Form1 as the CAD starts it: each Start lays the selection and the settings, lines split at
''' ;, in a new working folder and shows the form. Every message box is answered in turn by the
''' timer, which keeps its text in strMessages.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Settings fields in the order the form shows them: TextBox1 to TextBox4, CheckBox1 to
    ''' CheckBox5, then the ComboBox10 index. Start_ReadsSettingsIntoForm checks that order.
    ''' </summary>
    Private Const strSetting As String = "AW;30;-20;10;True;True;False;True;False;2"
    Private Const strHeader As String = "hs 100 100;hcw 2 2.5 3;hch 2 2.5 3;hcd 0 0 0.5;hcc 1  1  2;lg0;ly0;cn3;cc0;"

    ''' <summary>
    ''' Text of each message box in the order the timer answered it; tests compare the whole list.
    ''' </summary>
    Private ReadOnly strMessages As New List(Of String)
    ''' <summary>
    ''' Answers queued by Start; once the queue is empty, every box gets OK.
    ''' </summary>
    Private ReadOnly udtAnswers As New Queue(Of DialogResult)
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread, so it still fires while a modal message box runs
    ''' its own message loop.
    ''' </summary>
    Private WithEvents tmrAnswer As New Timer With {.Interval = 50}

    ''' <summary>
    ''' Under Mono, Application.Exit posts a quit message to the thread that opened the first
    ''' window, and each message box after it on that thread would close at once. That thread ends
    ''' here.
    ''' </summary>
    Shared Sub New()
        ' Join makes sure that thread has finished before any test opens a form.
        Dim thrFirst As New Threading.Thread(Sub() Call New Form().CreateControl())
        thrFirst.Start()
        thrFirst.Join()
    End Sub

    Private Function Start(ByVal strSelection As String, ByVal strDat As String, ByVal ParamArray udtAnswer() As DialogResult) As Form1
        ' Each run gets a fresh random folder as the current directory. The relative files
        ' jwc_temp.txt, kaikou_Henkan.dat and temp.txt of one test therefore never meet another's.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        ' An empty argument writes no file, so the form finds none; the tests for a missing
        ' selection or missing settings rely on this.
        If strSelection <> "" Then File.WriteAllText("jwc_temp.txt", strSelection.Replace(";", vbCrLf))
        If strDat <> "" Then File.WriteAllText("kaikou_Henkan.dat", strDat.Replace(";", vbCrLf) + vbCrLf)
        ' Answers must be queued before the form is built, because boxes can open while it loads.
        Array.ForEach(udtAnswer, AddressOf udtAnswers.Enqueue)
        tmrAnswer.Start()
        Dim frm As New Form1
        ' Boxes raised during loading are answered here by the timer; the form may already be
        ' disposed when Show returns.
        frm.Show()
        Return frm
    End Function

    Private Sub tmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnswer.Tick
        ' Finds the Mono message box by its type name and reads its private text field through
        ' reflection.
        Dim frmBox As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(frm) frm.GetType().Name = "MessageBoxForm")
        If frmBox Is Nothing Then Exit Sub
        strMessages.Add(CStr(frmBox.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frmBox)))
        ' If the queue is empty, the answer is OK.
        Dim udtAnswer As DialogResult = If(udtAnswers.Count > 0, udtAnswers.Dequeue(), DialogResult.OK)
        ' False sorts before True, so a button whose DialogResult equals the answer is clicked. If
        ' none matches, the first button in control order is clicked instead.
        frmBox.Controls.OfType(Of Button).OrderBy(Function(btn) btn.DialogResult <> udtAnswer).First().PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the timer so it no longer ticks after the test ends.
        tmrAnswer.Dispose()
    End Sub

    Private Function Find(Of T As Control)(ByVal frm As Form, ByVal strName As String) As T
        ' Searches child controls at every depth and takes the first match. Indexing throws if no
        ' control has that name.
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    <Fact>
    Public Sub Start_ReadsSettingsIntoForm()
        Dim frm As Form1 = Start(strHeader + "ch 0 0 6 0 ""AW-1", "SD;5;-5;12;False;True;False;False;True;8")

        Assert.Equal({"SD", "5", "-5", "12"}, {"TextBox1", "TextBox2", "TextBox3", "TextBox4"}.Select(Function(s) Find(Of TextBox)(frm, s).Text))
        Assert.Equal({False, True, False, False, True}, {1, 2, 3, 4, 5}.Select(Function(i) Find(Of CheckBox)(frm, "CheckBox" & i).Checked))
        Assert.Equal(8, Find(Of ComboBox)(frm, "ComboBox10").SelectedIndex)
        ' A valid selection and valid settings raise no box at all.
        Assert.Empty(strMessages)
        frm.Close()
    End Sub

    ''' <summary>
    ''' One set at the angle of (3, 4): the level takes preset 3 (width 3, spacing 0.5), the height
    ''' the cn0 sizes (width 4, spacing 1), and each vector is its new width × 100. FL±0 grows by 0.5
    ''' to FL-20, so it moves 25 back along the text; (930) is 6 wider than 950 and one height up,
    ''' turned about the height text's start. The symbol keeps its space.
    ''' </summary>
    <Fact>
    Public Sub Convert_WritesTempAndSavesSettings()
        Dim frm As Form1 = Start(strHeader + "ch 0 0 600 800 ""AW 1;ch 480 -360 600 800 ""FL±0;cn0 4 4 1 6;ch 840 120 600 800 ""900",
                                 strSetting.Replace("True;True", "True;False"))
        Find(Of CheckBox)(frm, "CheckBox2").Checked = True
        Find(Of Button)(frm, "Button1").PerformClick()

        ' Every rewritten text is preceded by its own lg, ly, cn and cc lines, and the unchanged
        ' AW 1 text is copied between them.
        Assert.Equal(("hd;cc4;cn0 4 4 1 9;cc0;ch 340 120 840 1120 ""(930);lg0;ly0;cn3;cc0;ch 0 0 600 800 ""AW 1;" +
                      "lg0;ly0;cn0 3 3 0.5 3;cc0;ch 465 -380 570 760 ""FL-20;lg0;ly0;cn0 4 4 1 3;cc0;ch 840 120 480 640 ""950;").Replace(";", vbCrLf),
                     File.ReadAllText("temp.txt"))
        ' The combo index is saved padded as " 2 ", while the other fields are saved as they
        ' stand.
        Assert.Equal(strSetting.Replace(";2", "; 2 ").Replace(";", vbCrLf) + vbCrLf, File.ReadAllText("kaikou_Henkan.dat"))
        Assert.True(frm.IsDisposed)
    End Sub

    ''' <summary>
    ''' Each symbol has its own level, far from the others, which 実行 raises by one when the
    ''' symbol matches.
    ''' </summary>
    <Fact>
    Public Sub Convert_PicksSymbolsBySearchMode()
        ' Three symbol texts sit 4000 or more apart, each with a level text 500 below it. A match
        ' turns +100 into +101.
        Dim strSelection As String = strHeader + "ch 0 0 6 0 ""AW-1;ch 0 -500 6 0 ""FL+100;ch 5000 0 6 0 ""AW-12;ch 5000 -500 6 0 ""FL+200;" +
                                     "ch 9000 0 6 0 ""SD-1;ch 9000 -500 6 0 ""FL+300"
        ' Each case gives the search text, CheckBox3 to CheckBox5, and the levels expected to
        ' rise. AW-1 ticked in CheckBox3 leaves AW-12 alone, CheckBox4 takes both, and CheckBox5
        ' treats the text as a pattern.
        For Each strCase As String() In {({"AW-1", "True;False;False", "+101"}),
                                         ({"AW-1", "False;True;False", "+101 +201"}),
                                         ({"^S|2$", "False;False;True", "+201 +301"}),
                                         ({"^XX", "False;False;True", ""})}
            Dim frm As Form1 = Start(strSelection, strCase(0) + ";0;1;10;False;False;" + strCase(1) + ";0")
            ' The saved file shows 5, not the loaded 0, so values are taken from the form at the
            ' time of the click.
            Find(Of TextBox)(frm, "TextBox2").Text = "5"
            Find(Of Button)(frm, "Button1").PerformClick()

            ' A search that matches nothing writes no temp.txt.
            Dim strRaised As String = If(File.Exists("temp.txt"), File.ReadAllText("temp.txt"), "")
            Assert.Equal(strCase(2), String.Join(" ", {"+101", "+201", "+301"}.Where(Function(s) strRaised.Contains("FL" + s))))
            Assert.Equal((strCase(0) + ";5;1;10;False;False;" + strCase(1) + "; 0 ;").Replace(";", vbCrLf), File.ReadAllText("kaikou_Henkan.dat"))
        Next
    End Sub

    <Fact>
    Public Sub Convert_RefusesBadInputAndWritesNothing()
        Dim frm As Form1 = Start(strHeader + "ch 0 0 6 0 ""AW-1;ch 0 -500 6 0 ""FL+100", strSetting)
        Dim txtSymbol As TextBox = Find(Of TextBox)(frm, "TextBox1")
        Dim chkContains As CheckBox = Find(Of CheckBox)(frm, "CheckBox4")
        Dim txtRange As TextBox = Find(Of TextBox)(frm, "TextBox4")
        Dim cmbColour As ComboBox = Find(Of ComboBox)(frm, "ComboBox10")
        Dim btnConvert As Button = Find(Of Button)(frm, "Button1")

        txtSymbol.Text = ""
        btnConvert.PerformClick()
        txtSymbol.Text = "AW"
        ' CheckBox4 is the only mode ticked by strSetting, so unticking it leaves no mode.
        chkContains.Checked = False
        btnConvert.PerformClick()
        chkContains.Checked = True
        ' A range of 21 is refused, while 10 is accepted.
        txtRange.Text = "21"
        btnConvert.PerformClick()
        txtRange.Text = "10"
        cmbColour.SelectedIndex = -1
        btnConvert.PerformClick()

        ' One message per refused click, in click order: empty symbol, no mode, bad range, no
        ' colour.
        Assert.Equal({"選択されていません。", "検索条件の指定が必要です。", "不正な値です。", "不正な値です。"}, strMessages)
        Assert.False(File.Exists("temp.txt"))
        Assert.Equal(strSetting.Replace(";", vbCrLf) + vbCrLf, File.ReadAllText("kaikou_Henkan.dat"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Start_NonNumericTextDrawsLinesToItOnYes()
        ' ABC is not a number. Answering Yes writes one lc9 line from the first text's start (0,
        ' 0) to ABC's (300, 400), then closes the form.
        Dim frm As Form1 = Start(strHeader + "ch 0 0 6 0 ""AW-1;ch 300 400 6 0 ""ABC", strSetting, DialogResult.Yes)

        Assert.Equal(1, strMessages.Count)
        Assert.Equal("lc9" + vbCrLf + "0 0 300 400" + vbCrLf, File.ReadAllText("temp.txt"))
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Start_FullWidthTextEndsWritingNothing()
        ' Full-width characters raise one box, then the form closes with nothing written.
        Dim frm As Form1 = Start(strHeader + "ch 0 0 6 0 ""ＡＷ－１", strSetting)

        Assert.Equal(1, strMessages.Count)
        Assert.False(File.Exists("temp.txt"))
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Start_WithoutSelectionExits()
        ' With no selection file, two boxes appear before the form closes.
        Dim frm As Form1 = Start("", strSetting)

        Assert.Equal(2, strMessages.Count)
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Start_WithoutSettingsGoesOnWithDefaults()
        ' With no settings file, one box appears, and the form stays open with defaults that tick
        ' CheckBox4.
        Dim frm As Form1 = Start(strHeader + "ch 0 0 6 0 ""AW-1", "")

        Assert.Equal(1, strMessages.Count)
        Assert.True(frm.Visible)
        Assert.True(Find(Of CheckBox)(frm, "CheckBox4").Checked)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Cancel_ClosesWritingNothing()
        Dim frm As Form1 = Start(strHeader + "ch 0 0 6 0 ""AW-1;ch 0 -500 6 0 ""FL+100", strSetting)
        ' Button2 closes the form without writing either file.
        Find(Of Button)(frm, "Button2").PerformClick()

        Assert.True(frm.IsDisposed)
        Assert.False(File.Exists("temp.txt"))
        Assert.Equal(strSetting.Replace(";", vbCrLf) + vbCrLf, File.ReadAllText("kaikou_Henkan.dat"))
    End Sub

    <Fact>
    Public Sub SearchModes_ClearEachOther()
        Dim frm As Form1 = Start(strHeader + "ch 0 0 6 0 ""AW-1", strSetting)
        Dim chkModes As CheckBox() = {3, 4, 5}.Select(Function(i) Find(Of CheckBox)(frm, "CheckBox" & i)).ToArray()

        For Each chkMode As CheckBox In chkModes
            chkMode.Checked = True
            ' Ticking any mode unticks the other two.
            Assert.Equal(chkModes.Select(Function(chk) chk Is chkMode), chkModes.Select(Function(chk) chk.Checked))
        Next
        frm.Close()
    End Sub

End Class
