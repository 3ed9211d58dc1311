''' <summary>
''' The jobs of the main window, each driven through Form1 as a user drives it.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' The folder of the running assembly, which is also where Module1 puts set.orz and rpr.dat and
    ''' where Form1 writes RealPeach.html, so these tests read and delete the same files the program
    ''' uses.
    ''' </summary>
    Private Shared ReadOnly dir As String = Module1.GetAppPath()
    ''' <summary>
    ''' Code page 932 (Shift JIS) is used for every file written or read here, so Japanese text and
    ''' markers compare equal with what Form1 writes; another encoding would garble them.
    ''' </summary>
    Private Shared ReadOnly sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    ''' <summary>Creates and shows Form1 as Main does; fresh removes the settings files first.</summary>
    Private Shared Function Start(Optional ByVal fresh As Boolean = True) As Form1
        ' Deleting both settings files makes Form1 start as on a first run, with the default path,
        ' header and footer; File.Delete does not throw when the file is already gone.
        If fresh Then
            File.Delete(Module1.fileName)
            File.Delete(Module1.rprFileName)
        End If
        ' Show rather than ShowDialog, so Load runs now and the test body keeps running on the
        ' same UI thread to drive the form.
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Fills the editor and clicks Button5, the add button; PerformClick does nothing on a disabled
    ''' button, so a blank title or non-numeric weight adds nothing and raises no error.
    ''' </summary>
    Private Shared Sub Add(ByVal f As Form1, ByVal title As String, ByVal text As String, ByVal weight As String)
        f.TextBox1.Text = title
        f.TextBox2.Text = text
        f.TextBox3.Text = weight
        f.Button5.PerformClick()
    End Sub

    Private Shared Function Titles(ByVal f As Form1) As String()
        ' Each list item is the title string of one entry, in list order.
        Return f.ListBox1.Items.Cast(Of String)().ToArray()
    End Function

    Private Shared Function Preview() As String
        ' The preview page Form1 writes beside the executable; callers TrimEnd it because the page
        ' may end with a line break.
        Return File.ReadAllText(dir + "/RealPeach.html", sjis)
    End Function

    Private Shared Function Temp(ByVal extension As String) As String
        ' A new GUID per call keeps names unique across tests and runs; the files are left in the
        ' temp folder.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() + extension)
    End Function

    ''' <summary>Writes a data file: path, header, footer, then title, description, weight and percent of each entry.</summary>
    Private Shared Function DataFile(ByVal pass As String, ByVal head As String, ByVal foot As String, ByVal ParamArray entries() As String) As String
        ' Layout: the first six settings lines (marker, path, marker, header, marker, footer),
        ' fileCheck2 to end the footer, each entry's four lines plus fileCheck2, then filecheck.
        ' One entry "X","x","1","100" gives 6 + 1 + 5 + 1 = 13 lines.
        Dim lines As New List(Of String)(Settings(pass, head, foot).Take(6))
        lines.Add(Module1.fileCheck2)
        ' Entries come in fours, so the count must be a multiple of four or entries(i + 3) is out
        ' of range.
        For i As Integer = 0 To entries.Length - 1 Step 4
            lines.AddRange({entries(i), entries(i + 1), entries(i + 2), entries(i + 3), Module1.fileCheck2})
        Next
        lines.Add(Module1.filecheck)
        Dim name As String = Temp(".rpr")
        File.WriteAllLines(name, lines, sjis)
        Return name
    End Function

    Private Shared Function Settings(ByVal pass As String, ByVal head As String, ByVal foot As String) As String()
        ' Seven lines: the three values, each wrapped by filecheck markers, the same layout the
        ' program writes to set.orz.
        Return {Module1.filecheck, pass, Module1.filecheck, head, Module1.filecheck, foot, Module1.filecheck}
    End Function

    <Fact>
    Public Sub StartWritesDefaultSettingsThenReadsThemBack()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' After a first start the status line asks for the basic settings, and closing
                   ' leaves set.orz holding the defaults and rpr.dat recording the association as
                   ' off.
                   Assert.Equal("設定にて基本設定を行ってください。", f.StatusBarPanel1.Text)
                   f.Close()
                   Assert.Equal(Settings(Module1.initialPass, Module1.initialHeader, Module1.initialFooter),
                                File.ReadAllLines(dir + "/set.orz", sjis))
                   Assert.Equal({Module1.filecheck, "False", Module1.filecheck}, File.ReadAllLines(Module1.rprFileName, sjis))
                   ' The second start keeps those files, so it must read them back and report
                   ' success.
                   f = Start(False)
                   Assert.Equal("設定ファイルを正常に読み出しました。", f.StatusBarPanel1.Text)
                   Assert.Equal(Module1.initialHeader, Module1.Header)
                   Assert.Contains("ここにプレビューが表示されます。", f.AxWebBrowser1.Text)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AddAppendsEntriesWithTheirPercents()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' Weights 1 and 3 total 4: B is 3 / 4 = 75%, and the entry just added is the
                   ' one selected; selecting A shows 1 / 4 = 25%.
                   Add(f, "A", "a", "1")
                   Add(f, "B", "b", "3")
                   Assert.Equal({"A", "B"}, Titles(f))
                   Assert.Equal(1, f.ListBox1.SelectedIndex)
                   Assert.Equal("75%", f.Label2.Text)
                   f.ListBox1.SelectedIndex = 0
                   Assert.Equal("25%", f.Label2.Text)
                   f.Close()
                   f = Start()
                   ' Two weights of 20000 each must still give 20000 / 40000 = 50%.
                   Add(f, "C", "c", "20000")
                   Add(f, "D", "d", "20000")
                   Assert.Equal("50%", f.Label2.Text)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ApplyAppendsOnABlankEditorAndReplacesTheSelectedEntry()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' With nothing selected, Button3 appends the editor as a new entry instead of
                   ' replacing one.
                   f.TextBox1.Text = "A"
                   f.TextBox3.Text = "1"
                   f.Button3.PerformClick()
                   Add(f, "B", "b", "1")
                   ' With A selected, Button3 overwrites it in place: A2 weight 3 beside B weight
                   ' 1 is 3 / 4 = 75%, and the order stays A2, B.
                   f.ListBox1.SelectedIndex = 0
                   f.TextBox1.Text = "A2"
                   f.TextBox3.Text = "3"
                   f.Button3.PerformClick()
                   Assert.Equal({"A2", "B"}, Titles(f))
                   Assert.Equal("75%", f.Label2.Text)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectingShowsTheEntryAndWritesItsPreview()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' A line feed in the description comes back as "<BR />" in the editor; the
                   ' weights 1 and 2 give 1 / 3, shown with four decimals as 33.3333%.
                   Add(f, "A", "one" + vbLf + "two", "1")
                   Add(f, "B", "b", "2")
                   f.ListBox1.SelectedIndex = 0
                   Assert.Equal({"A", "one<BR />two", "1", "33.3333%"}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.Label2.Text})
                   ' The preview is the header, the red title block, the title, a paragraph break,
                   ' the description and the footer, with nothing between the description and the
                   ' footer.
                   Assert.Equal(Module1.Header + "<P><font color=""#FF0000"" size=4><B>A<P>one<BR />two" + Module1.Footer, Preview().TrimEnd())
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub NewAndUndoResetTheEditor()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Add(f, "A", "a", "1")
                   f.TextBox1.Text = "changed"
                   ' Button4 puts back the selected entry's stored values over the unsaved edit.
                   f.Button4.PerformClick()
                   Assert.Equal("A", f.TextBox1.Text)
                   ' The placeholders and zero weight that a blank editor shows.
                   Dim blank As String() = {"＜タイトル＞", "＜説明＞", "0"}
                   f.Button1.PerformClick()
                   Assert.Equal(blank, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text})
                   f.ListBox1.SelectedIndex = 0
                   ' MenuItem25 blanks the editor even while an entry is selected, and leaves the
                   ' list itself alone.
                   f.MenuItem25.PerformClick()
                   Assert.Equal(blank, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text})
                   Assert.Equal({"A"}, Titles(f))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheEntryAndMovesTheSelection()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Add(f, "A", "a", "1")
                   Add(f, "B", "b", "2")
                   Add(f, "C", "c", "3")
                   f.ListBox1.SelectedIndex = 1
                   ' Deleting the middle of three entries selects the one that moves into its
                   ' place: C at index 1, with 3 / (1 + 3) = 75%.
                   f.Button2.PerformClick()
                   Assert.Equal({"A", "C"}, Titles(f))
                   Assert.Equal({"1", "C", "75%"}, {f.ListBox1.SelectedIndex.ToString(), f.TextBox1.Text, f.Label2.Text})
                   ' MenuItem23 deletes as well; removing C leaves A alone at index 0, so it holds
                   ' 100%.
                   f.MenuItem23.PerformClick()
                   Assert.Equal({"0", "A", "100%"}, {f.ListBox1.SelectedIndex.ToString(), f.TextBox1.Text, f.Label2.Text})
                   ' Deleting the last entry blanks the editor and disables Button2, since nothing
                   ' is left to delete.
                   f.Button2.PerformClick()
                   Assert.Empty(Titles(f))
                   Assert.Equal("＜タイトル＞", f.TextBox1.Text)
                   Assert.False(f.Button2.Enabled)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub UpAndDownSwapEntriesWithTheirData()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Add(f, "A", "a", "1")
                   Add(f, "B", "b", "3")
                   ' B was just added and sits at the bottom, so Button7, the move-down button, is
                   ' disabled.
                   Assert.False(f.Button7.Enabled)
                   ' Moving B up carries its description, weight and percent with it, and at the
                   ' top Button6 becomes disabled.
                   f.Button6.PerformClick()
                   Assert.Equal({"B", "A"}, Titles(f))
                   Assert.Equal({"B", "b", "3", "75%"}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.Label2.Text})
                   Assert.False(f.Button6.Enabled)
                   f.MenuItem22.PerformClick()
                   Assert.Equal({"A", "B"}, Titles(f))
                   ' This pair of moves leaves the order A, B; selecting A afterwards shows that
                   ' its own description, weight and 1 / 4 = 25% stayed with it.
                   f.MenuItem21.PerformClick()
                   f.Button7.PerformClick()
                   Assert.Equal({"A", "B"}, Titles(f))
                   f.ListBox1.SelectedIndex = 0
                   Assert.Equal({"A", "a", "1", "25%"}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.Label2.Text})
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DrawPicksByWeightAndNeverAWeightZeroEntry()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' With only a weight-0 entry the draw button Button8 is disabled, since no
                   ' entry can be picked.
                   Add(f, "Z", "z", "0")
                   Assert.False(f.Button8.Enabled)
                   Add(f, "F", "f", "5")
                   Dim drawn As New HashSet(Of String)
                   ' 200 draws against weights 0 and 5 must all land on F, and each draw selects
                   ' the drawn entry, here index 1.
                   For i As Integer = 1 To 200
                       f.Button8.PerformClick()
                       drawn.Add(f.TextBox1.Text)
                   Next
                   Assert.Equal({"F"}, drawn.ToArray())
                   Assert.Equal(1, f.ListBox1.SelectedIndex)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub WeightMustBeANumberAndTitleNotEmpty()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   f.TextBox1.Text = "A"
                   ' A non-numeric weight disables both Button3 and Button5 and puts the
                   ' digits-only warning in the status bar.
                   f.TextBox3.Text = "abc"
                   Assert.False(f.Button3.Enabled Or f.Button5.Enabled)
                   Assert.Equal("数字以外は入力できません", f.StatusBarPanel1.Text)
                   f.TextBox3.Text = "2"
                   Assert.True(f.Button3.Enabled And f.Button5.Enabled)
                   ' An empty title disables both buttons again, even with a valid weight.
                   f.TextBox1.Text = ""
                   f.TextBox3.Text = "3"
                   Assert.False(f.Button3.Enabled Or f.Button5.Enabled)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub NewFileEmptiesTheListOnlyOnOK()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Add(f, "A", "a", "1")
                   ' Answers are queued before the click, because the confirmation is modal and
                   ' PerformClick does not return until the queued answer closes it.
                   Ui.Answer(Ui.Press("Cancel"))
                   f.MenuItem4.PerformClick()
                   Assert.Equal({"A"}, Titles(f))
                   Ui.Answer(Ui.Press("OK"))
                   f.MenuItem4.PerformClick()
                   Assert.Empty(Titles(f))
                   Assert.Equal("データが初期化されました。", f.StatusBarPanel1.Text)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheDataFile()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Add(f, "A", "a", "1")
                   Add(f, "B", "b", "3")
                   ' Pointing dataName at a temp file makes the save dialog start with that name,
                   ' so pressing Save writes there.
                   Module1.dataName = Temp(".rpr")
                   Ui.Answer(Ui.Press("Save"))
                   f.MenuItem6.PerformClick()
                   Dim expected As New List(Of String)(Settings(Module1.Pass, Module1.Header, Module1.Footer).Take(6))
                   ' Percents are stored as bare numbers without "%": 1 / 4 and 3 / 4 give "25"
                   ' and "75".
                   expected.AddRange({Module1.fileCheck2, "A", "a", "1", "25", Module1.fileCheck2, "B", "b", "3", "75", Module1.fileCheck2, Module1.filecheck})
                   Assert.Equal(expected, File.ReadAllLines(Module1.dataName, sjis))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenLoadsEntriesAndOnYesTheSettings()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' Opening asks first whether to take the file's settings, then shows the file
                   ' dialog; answering No loads the entries but keeps the default path.
                   Module1.dataName = DataFile("#!/opt/perl", "<h>", "<f>", "X", "x", "2", "25", "Y", "y", "6", "75")
                   Ui.Answer(Ui.Press("No"), Ui.Press("Open"))
                   f.MenuItem5.PerformClick()
                   Assert.Equal({"X", "Y"}, Titles(f))
                   ' After loading, the last entry is selected: Y with 6 / (2 + 6) = 75%.
                   Assert.Equal({"Y", "75%", Module1.initialPass}, {f.TextBox1.Text, f.Label2.Text, Module1.Pass})
                   Ui.Answer(Ui.Press("Cancel"))
                   f.MenuItem4.PerformClick()
                   ' Cancel on the settings question stops the open and reports that nothing was
                   ' read.
                   Ui.Answer(Ui.Press("Cancel"))
                   f.MenuItem5.PerformClick()
                   Assert.Equal("データファイルから読み出しませんでした。", f.StatusBarPanel1.Text)
                   Ui.Answer(Ui.Press("Yes"), Ui.Press("Open"))
                   f.MenuItem5.PerformClick()
                   Assert.Equal({"#!/opt/perl", "<h>", "<f>"}, {Module1.Pass, Module1.Header, Module1.Footer})
                   ' A file without the markers is rejected with the read-failed status and the
                   ' current list is kept.
                   File.WriteAllText(Module1.dataName, "junk" + vbNewLine)
                   Ui.Answer(Ui.Press("Yes"), Ui.Press("Open"))
                   f.MenuItem5.PerformClick()
                   Assert.Equal("データファイルが読み出せませんでした。", f.StatusBarPanel1.Text)
                   Assert.Equal({"X", "Y"}, Titles(f))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DataFileRules()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' Header and footer with line breaks inside them must survive a save and an
                   ' open unchanged.
                   Dim head As String = "<html>" + vbNewLine + "<body>"
                   Dim foot As String = "</body>" + vbNewLine + "</html>"
                   Module1.Header = head
                   Module1.Footer = foot
                   Add(f, "A", "a", "1")
                   Module1.dataName = Temp(".rpr")
                   Ui.Answer(Ui.Press("Save"))
                   f.MenuItem6.PerformClick()
                   Module1.Header = ""
                   Module1.Footer = ""
                   Ui.Answer(Ui.Press("Yes"), Ui.Press("Open"))
                   f.MenuItem5.PerformClick()
                   Assert.Equal({head, foot}, {Module1.Header, Module1.Footer})
                   ' A data file with no entries is accepted: the list empties, the editor blanks,
                   ' the percent label is empty and the status reports success.
                   Module1.dataName = DataFile("#!/opt/perl", "<h>", "<f>")
                   Ui.Answer(Ui.Press("Yes"), Ui.Press("Open"))
                   f.MenuItem5.PerformClick()
                   Assert.Empty(Titles(f))
                   Assert.Equal({"＜タイトル＞", "", "データファイルを正常に読み出しました。"}, {f.TextBox1.Text, f.Label2.Text, f.StatusBarPanel1.Text})
                   Add(f, "A", "a", "1")
                   ' A file cut off after the footer lacks fileCheck2 and the closing marker, so
                   ' the read fails and neither the path read before nor the list changes.
                   File.WriteAllLines(Module1.dataName, Settings("#!/bin/perl", "<h2>", "<f2>").Take(6), sjis)
                   Ui.Answer(Ui.Press("Yes"), Ui.Press("Open"))
                   f.MenuItem5.PerformClick()
                   Assert.Equal({"データファイルが読み出せませんでした。", "#!/opt/perl"}, {f.StatusBarPanel1.Text, Module1.Pass})
                   Assert.Equal({"A"}, Titles(f))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub PerlExportRunsAndPrintsAnEntry()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' The apostrophe and the trailing backslash test that the exported Perl script
                   ' quotes descriptions so it still runs and prints them.
                   Add(f, "A", "it's", "1")
                   Add(f, "B", "C:\", "3")
                   Module1.CGIName = Temp(".cgi")
                   Ui.Answer(Ui.Press("Save"))
                   f.MenuItem24.PerformClick()
                   f.Close()
                   ' The script's first line is the configured perl path; running it needs a perl
                   ' on PATH.
                   Assert.Equal(Module1.initialPass, File.ReadLines(Module1.CGIName, sjis).First())
                   Dim perl As New ProcessStartInfo("perl", Module1.CGIName) With {
                       .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = sjis}
                   Dim output As String = Process.Start(perl).StandardOutput.ReadToEnd()
                   ' The output starts with a CGI content-type line and blank line, then the
                   ' header; one entry, either one, is printed before the footer.
                   Assert.StartsWith("Content-type: text/html" + vbLf + vbLf + Module1.Header, output)
                   Assert.Contains(Module1.Footer, output)
                   Assert.Matches("<B>(A<P>it's|B<P>C:\\)</B>", output)
               End Sub)
    End Sub

    <Fact>
    Public Sub HtmlExportShowsTheListInForm3()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Add(f, "A", "a", "1")
                   Add(f, "B", "b", "3")
                   Dim shown As String = Nothing
                   ' Form3 is modal, so the answer copies the text of its first TextBox before
                   ' pressing its close button.
                   Ui.Answer(Sub(d)
                                 shown = d.Controls.OfType(Of TextBox)().First().Text
                                 Ui.Press("閉じる")(d)
                             End Sub)
                   f.MenuItem27.PerformClick()
                   ' The list heading names the total weight 1 + 3 = 4, and each line holds title,
                   ' weight, percent with a full-width percent sign, and description.
                   Assert.Contains("<b>4中の確率</b>", shown)
                   Assert.Contains("A(<b>1</b>/<i>25％</i>)・・・a<br />", shown)
                   Assert.Contains("B(<b>3</b>/<i>75％</i>)・・・b<br />", shown)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitClosesAndDeletesThePreview()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Assert.True(File.Exists(dir + "/RealPeach.html"))
                   ' The exit item disposes the form and deletes the preview page it wrote.
                   f.MenuItem11.PerformClick()
                   Assert.True(f.IsDisposed)
                   Assert.False(File.Exists(dir + "/RealPeach.html"))
               End Sub)
    End Sub

    <Fact>
    Public Sub PathIsKeptOnlyWhenNew()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' A new path is stored and named in the status bar.
                   Ui.Answer(Ui.Type("#!/usr/local/bin/perl"), Ui.Press("OK"))
                   f.MenuItem12.PerformClick()
                   Assert.Equal("#!/usr/local/bin/perl に変更されました。", f.StatusBarPanel1.Text)
                   ' Typing the same path again, submitting an empty one or cancelling all report
                   ' no change and leave the path as it was.
                   For Each answer As Action(Of Form) In {Ui.Type("#!/usr/local/bin/perl"), Ui.Type(""), Ui.Press("Cancel")}
                       f.StatusBarPanel1.Text = ""
                       Ui.Answer(answer)
                       f.MenuItem12.PerformClick()
                       Assert.Equal("変更されませんでした。", f.StatusBarPanel1.Text)
                   Next
                   Assert.Equal("#!/usr/local/bin/perl", Module1.Pass)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub HeaderAndFooterEditsRebuildThePreview()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Add(f, "A", "a", "1")
                   ' The header edit is accepted with OK; the footer edit is then cancelled, which
                   ' leaves the footer at its default and says so in the status bar.
                   Ui.Answer(Ui.Type("<h2>"))
                   f.MenuItem13.PerformClick()
                   Ui.Answer(Ui.Press("キャンセル"))
                   f.MenuItem14.PerformClick()
                   Assert.Equal("フッターは変更されませんでした。", f.StatusBarPanel1.Text)
                   Assert.Equal("<h2>", Module1.Header)
                   Assert.Equal(Module1.initialFooter, Module1.Footer)
                   Ui.Answer(Ui.Type("<f2>"))
                   f.MenuItem14.PerformClick()
                   Assert.Equal("フッターは変更されました。", f.StatusBarPanel1.Text)
                   ' Keeping the footer edit rebuilds the preview at once with both the new header
                   ' and the new footer.
                   Assert.Equal("<h2><P><font color=""#FF0000"" size=4><B>A<P>a<f2>", Preview().TrimEnd())
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedSettingsAreReadAtTheNextStart()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' The values are set directly, then MenuItem16 saves them after its OK
                   ' confirmation; Pass is cleared so the next start must reload it from set.orz.
                   Module1.Pass = "#!/opt/perl"
                   Module1.Header = "<a>" + vbNewLine + "<b>"
                   Module1.Footer = "<c>"
                   Ui.Answer(Ui.Press("OK"))
                   f.MenuItem16.PerformClick()
                   f.Close()
                   Module1.Pass = ""
                   f = Start(False)
                   Assert.Equal({"#!/opt/perl", "<a>" + vbNewLine + "<b>", "<c>"}, {Module1.Pass, Module1.Header, Module1.Footer})
                   Ui.Answer(Ui.Press("OK"))
                   ' MenuItem17 resets to the defaults in memory and rewrites set.orz with them.
                   f.MenuItem17.PerformClick()
                   Assert.Equal("設定ファイルは初期化されました。", f.StatusBarPanel1.Text)
                   Assert.Equal(Module1.initialPass, Module1.Pass)
                   Assert.Equal(Settings(Module1.initialPass, Module1.initialHeader, Module1.initialFooter), File.ReadAllLines(Module1.fileName, sjis))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedToAndReadFromOtherFiles()
        ' The real settings path is kept so the Finally block can restore it; without that, later
        ' tests would use a temp file.
        Dim settingsFile As String = Module1.fileName
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Try
                       Module1.fileName = Temp(".orz")
                       Ui.Answer(Ui.Press("Yes"), Ui.Press("Save"))
                       ' Saving settings elsewhere asks a Yes/No question, then shows a save
                       ' dialog that starts at Module1.fileName.
                       f.MenuItem19.PerformClick()
                       Assert.Equal(Settings(Module1.Pass, Module1.Header, Module1.Footer), File.ReadAllLines(Module1.fileName, sjis))
                       File.WriteAllLines(Module1.fileName, Settings("#!/opt/perl", "<h>", "<f>"), sjis)
                       Ui.Answer(Ui.Press("Yes"), Ui.Press("Open"))
                       f.MenuItem18.PerformClick()
                       Assert.Equal({"#!/opt/perl", "<h>", "<f>"}, {Module1.Pass, Module1.Header, Module1.Footer})
                       Add(f, "A", "a", "1")
                       ' A data file is also accepted as an external settings file: only its path,
                       ' header and footer are taken, and the entry list is left as it was.
                       Module1.fileName = DataFile("#!/bin/perl", "<h2>", "<f2>", "X", "x", "1", "100")
                       Ui.Answer(Ui.Press("Yes"), Ui.Press("Open"))
                       f.MenuItem18.PerformClick()
                       Assert.Equal({"#!/bin/perl", "<h2>", "<f2>"}, {Module1.Pass, Module1.Header, Module1.Footer})
                       Assert.Equal({"A"}, Titles(f))
                       ' A settings file cut off before its closing marker fails with its own
                       ' status message and keeps the previous path.
                       File.WriteAllLines(Module1.fileName, Settings("#!/opt/perl", "<h>", "<f>").Take(6), sjis)
                       Ui.Answer(Ui.Press("Yes"), Ui.Press("Open"))
                       f.MenuItem18.PerformClick()
                       Assert.Equal({"外部設定ファイルが読み出せませんでした。", "#!/bin/perl"}, {f.StatusBarPanel1.Text, Module1.Pass})
                   Finally
                       Module1.fileName = settingsFile
                       f.Close()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub AssociationIsRegisteredThenRemoved()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   ' Turning the association on sets the default value of HKEY_CLASSES_ROOT\.rpr
                   ' and writes True to rpr.dat; turning it off removes the key. This needs
                   ' registry write access.
                   f.MenuItem29.PerformClick()
                   Assert.True(f.MenuItem29.Checked)
                   Assert.Equal("RealPeach", Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(".rpr").GetValue(""))
                   Assert.Equal({Module1.filecheck, "True", Module1.filecheck}, File.ReadAllLines(Module1.rprFileName, sjis))
                   f.MenuItem29.PerformClick()
                   Assert.False(f.MenuItem29.Checked)
                   Assert.Null(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(".rpr"))
                   Assert.Equal({Module1.filecheck, "False", Module1.filecheck}, File.ReadAllLines(Module1.rprFileName, sjis))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DataFileOnTheCommandLineIsOpened()
        ' Removing the old preview first means any page found afterwards was written by the new
        ' process.
        File.Delete(dir + "/RealPeach.html")
        Dim cut As String = Temp(".rpr")
        File.WriteAllLines(cut, Settings("#!/opt/perl", "<h>", "<f>").Take(6), sjis)
        ' The program starts under mono with two files: first a settings file cut off before its
        ' closing marker, then a valid data file.
        Dim program As Process = Process.Start("mono", """" + dir + "/RealPeach.exe"" " + cut + " " + DataFile("#!/opt/perl", "<h>", "<f>", "X", "x", "1", "50", "Y", "y", "1", "50"))
        Try
            Dim shown As String = ""
            ' Polls every 200 ms, up to 20 seconds, until the preview shows entry Y, the last
            ' entry of the data file, with that file's header and footer.
            For i As Integer = 1 To 100
                System.Threading.Thread.Sleep(200)
                If File.Exists(dir + "/RealPeach.html") Then shown = File.ReadAllText(dir + "/RealPeach.html", sjis)
                If shown.Contains("<B>Y<P>y") Then Exit For
            Next
            Assert.Equal("<h><P><font color=""#FF0000"" size=4><B>Y<P>y<f>", shown.TrimEnd())
        Finally
            ' Kill in Finally so the program never outlives the test, even when the assertion
            ' fails.
            program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub VersionNamesTheProgram()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Dim texts As New List(Of Object)
                   Ui.Answer(Sub(d)
                                 ' The dialog's text is not read from its controls; every
                                 ' non-public instance field of the dialog is collected by
                                 ' reflection and searched for the program name and version.
                                 texts.AddRange(d.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Select(Function(x) x.GetValue(d)))
                                 Ui.Press("OK")(d)
                             End Sub)
                   f.MenuItem30.PerformClick()
                   Assert.Contains(texts, Function(t) TypeOf t Is String AndAlso CStr(t).StartsWith("RealPeach v0.1"))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DamagedSettingsAtStartAreReplacedByTheDefaults()
        Ui.Run(Sub()
                   ' A set.orz holding only junk is replaced by the defaults, which the closed
                   ' form leaves on disk.
                   File.WriteAllLines(Module1.fileName, {"junk"}, sjis)
                   Dim f As Form1 = Start(False)
                   f.Close()
                   Assert.Equal(Settings(Module1.initialPass, Module1.initialHeader, Module1.initialFooter), File.ReadAllLines(Module1.fileName, sjis))
                   File.WriteAllLines(Module1.fileName, Settings("#!/opt/perl", "<h>", "<f>"), sjis)
                   ' A junk rpr.dat alongside a valid set.orz also ends with the default path.
                   File.WriteAllLines(Module1.rprFileName, {"junk"}, sjis)
                   f = Start(False)
                   f.Close()
                   Assert.Equal(Module1.initialPass, Module1.Pass)
                   File.WriteAllLines(Module1.fileName, Settings("#!/opt/perl", "<h>", "<f>"), sjis)
                   ' Valid first two lines of rpr.dat are enough for set.orz to be read, and
                   ' rpr.dat is rewritten with the association off.
                   File.WriteAllLines(Module1.rprFileName, {Module1.filecheck, "True", "junk"}, sjis)
                   f = Start(False)
                   Assert.Equal({"#!/opt/perl", "設定ファイルを正常に読み出しました。"}, {Module1.Pass, f.StatusBarPanel1.Text})
                   Assert.Equal({Module1.filecheck, "False", Module1.filecheck}, File.ReadAllLines(Module1.rprFileName, sjis))
                   f.Close()
                   File.WriteAllLines(Module1.fileName, Settings("#!/opt/perl", "<h>", "<f>"), sjis)
                   ' A flag that is neither True nor False brings up a message while Load runs
                   ' inside Show, so its answer must be queued before Start; the settings fall
                   ' back to the defaults.
                   File.WriteAllLines(Module1.rprFileName, {Module1.filecheck, "maybe", Module1.filecheck}, sjis)
                   Ui.Answer(Ui.Press("OK"))
                   f = Start(False)
                   Assert.Equal({Module1.initialPass, "設定にて基本設定を行ってください。"}, {Module1.Pass, f.StatusBarPanel1.Text})
                   Assert.Equal({Module1.filecheck, "False", Module1.filecheck}, File.ReadAllLines(Module1.rprFileName, sjis))
                   f.Close()
               End Sub)
    End Sub
End Class
