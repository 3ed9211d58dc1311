' Maintains a weighted list of entries, each with a title, an HTML description and an integer
' weight, and renders a browser preview of the selected entry. Four parallel arrays are kept in
' step with ListBox1, and every entry's percentage share is recomputed after each change.
' Selecting an entry fills the text boxes and writes a preview page, while selectIndex = -1 marks
' an unsaved new entry. Settings (path line, header, footer) live in Module1 and load from a
' marker-delimited Shift JIS file at start-up; data files add the entries, and .rpr files arrive
' as command-line arguments once associated. The list exports as a Perl CGI script that draws by
' weight, or as HTML for Form3, and checkAll re-syncs the controls after each change.
Imports System.IO
Public Class Form1

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    ' 下の +キーで点展開します。
    '--- ■変数の宣言+
    Dim listName() As String
    ''' <summary>
    ''' listName, listProperty, listRate and listPercent are parallel arrays whose index i matches
    ''' ListBox1.Items(i). Every insert, delete or swap must touch all four arrays and the list
    ''' together, or later index lookups go out of range or pair the wrong values.
    ''' </summary>
    Dim listProperty() As String
    ''' <summary>
    ''' Integer weights. An entry's chance is its weight divided by the sum of all weights, and a
    ''' weight of 0 means the entry is never drawn.
    ''' </summary>
    Dim listRate() As Integer
    ''' <summary>
    ''' The weight total from the last recompute in Button3 or Button5 or eraseList. Loading a file
    ''' does not refresh it.
    ''' </summary>
    Dim listRateSum As Integer
    ''' <summary>
    ''' Each entry's share as a percentage, for example 40 and 60 for weights 2 and 3. Loaded files
    ''' supply these values directly instead of recomputing them.
    ''' </summary>
    Dim listPercent() As Single
    ''' <summary>
    ''' The index being edited. The value -1 makes Button3 append a new entry instead of replacing
    ''' one. It is set wherever the selection changes, so it normally matches
    ''' ListBox1.SelectedIndex.
    ''' </summary>
    Dim selectIndex As Short

    '--- ■Form1のロード+
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Settings are read first, so Header, Footer, Pass and the rpr checkbox are ready before
        ' any preview or command-line file needs them. checkAll then sets the controls for an
        ' empty list, and addList blanks the form.
        OpenSetUpFile()
        writeBrowser("<html><body>ここにプレビューが表示されます。</body></html>")
        checkAll()
        addList()

        Dim strCmdLine As String
        Dim strArgs() As String = System.Environment.GetCommandLineArgs()

        For Each strCmdLine In strArgs

            ' Each argument ending in .rpr is loaded in turn with the same reader as the open-data
            ' menu, so when several are given, the last one that reads correctly is what remains.
            If strCmdLine.EndsWith(".rpr") Then
                'テキストファイルを読み込む

                'Shift JIS で読み込む
                Dim sr As StreamReader
                Dim st As String
                Dim pass As String
                Dim newNames() As String
                Dim newProperties() As String
                Dim newRates() As Integer
                Dim newPercents() As Single
                Dim longHeader As String
                Dim longFooter As String
                Try

                    ' Data file layout: marker, path line, marker, header lines up to a marker,
                    ' footer lines up to fileCheck2, then per entry name, description, weight,
                    ' percent and fileCheck2, and a closing marker. This is what MenuItem6 writes.
                    sr = New StreamReader(strCmdLine, System.Text.Encoding.GetEncoding(932))
                    st = sr.ReadLine
                    If st = Module1.filecheck Then
                        pass = sr.ReadLine
                        st = sr.ReadLine
                        If st = Module1.filecheck Then
                            ' Header and footer can span several lines and are rejoined with
                            ' vbNewLine. A header line equal to Module1.filecheck would end the
                            ' header early.
                            st = sr.ReadLine
                            longHeader = st
                            st = sr.ReadLine
                            Do Until st = Module1.filecheck Or st Is Nothing
                                longHeader = longHeader + vbNewLine + st
                                st = sr.ReadLine
                            Loop
                            st = sr.ReadLine
                            longFooter = st
                            st = sr.ReadLine
                            Do Until st = Module1.fileCheck2 Or st Is Nothing
                                longFooter = longFooter + vbNewLine + st
                                st = sr.ReadLine
                            Loop
                            ' num counts entries from -1, so after the loop it is the last index.
                            ' A file with no entries leaves it at -1.
                            Dim num As Short
                            num = -1
                            st = sr.ReadLine
                            ' Each pass reads one entry's four lines. The two reads at the end
                            ' then consume the fileCheck2 separator and fetch either the next name
                            ' or the closing marker. With two entries, num ends at 1.
                            Do Until st = Module1.filecheck Or st Is Nothing
                                num += 1
                                ReDim Preserve newNames(num)
                                ReDim Preserve newProperties(num)
                                ReDim Preserve newRates(num)
                                ReDim Preserve newPercents(num)
                                newNames(num) = st
                                newProperties(num) = sr.ReadLine
                                ' The weight line goes through implicit String-to-Integer
                                ' conversion. A non-numeric line throws and ends up in the Catch
                                ' block below.
                                newRates(num) = sr.ReadLine
                                ' Val reads the leading number of the percent line and gives 0
                                ' when there is none, so a bad percent does not stop the load.
                                newPercents(num) = Val(sr.ReadLine)
                                st = sr.ReadLine
                                st = sr.ReadLine
                            Loop
                            ' The arrays, ListBox1 and the module settings are replaced only after
                            ' the closing marker has been read. A marker mismatch, a file that
                            ' ends before its markers, or a weight line that cannot convert to
                            ' Integer, leaves the current data as it was.
                            If st = Module1.filecheck Then
                                sr.Close()
                                Module1.Pass = pass
                                Module1.Header = longHeader
                                Module1.Footer = longFooter
                                ListBox1.Items.Clear()
                                ReDim listName(num)
                                ReDim listProperty(num)
                                ReDim listRate(num)
                                ReDim listPercent(num)
                                For i As Short = 0 To num
                                    listName(i) = newNames(i)
                                    listProperty(i) = newProperties(i)
                                    listRate(i) = newRates(i)
                                    listPercent(i) = newPercents(i)
                                    ListBox1.Items.Insert(i, listName(i))
                                Next
                                ' The last entry is selected and shown. With num = -1 the arrays
                                ' become empty, and showProperty(-1) falls back to addList.
                                ListBox1.SelectedIndex = num
                                showProperty(num)
                                selectIndex = num
                                checkAll()
                                StatusBarPanel1.Text = "データファイルを正常に読み出しました。"
                            Else
                                sr.Close()
                                StatusBarPanel1.Text = "データファイルが読み出せませんでした。"
                            End If
                        Else
                            sr.Close()
                            StatusBarPanel1.Text = "データファイルが読み出せませんでした。"
                        End If
                    Else
                        sr.Close()
                        StatusBarPanel1.Text = "データファイルが読み出せませんでした。"
                    End If
                Catch ex As Exception
                    ' sr stays Nothing when the StreamReader could not be created, for example for
                    ' a missing path, so it is only closed when it exists.
                    If Not (sr Is Nothing) Then sr.Close()
                    StatusBarPanel1.Text = "データファイルが読み出せませんでした。"
                    MessageBox.Show(ex.ToString())
                End Try

                '完了

            End If

        Next


    End Sub

    ''' <summary>
    ''' Loads a data file chosen in a dialog. Cancel aborts before the dialog opens, while Yes and
    ''' No both continue and differ only in whether the file's settings are adopted.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ' The dialog starts at Module1.dataName as its default file name.
        OpenFileDialog2.FileName = Module1.dataName
        Dim result As DialogResult = MessageBox.Show( _
            "データファイルから設定ごと読み出します。" + vbNewLine + "（今の設定は失われます。）", _
            "データファイルを開く", _
            MessageBoxButtons.YesNoCancel, _
            MessageBoxIcon.Question)
        If result = DialogResult.Cancel Then
            StatusBarPanel1.Text = "データファイルから読み出しませんでした。"
        ElseIf OpenFileDialog2.ShowDialog() = DialogResult.OK Then
            Dim fileName As String = OpenFileDialog2.FileName
            'テキストファイルを読み込む

            'Shift JIS で読み込む
            Dim sr As StreamReader
            Dim st As String
            Dim pass As String
            Dim newNames() As String
            Dim newProperties() As String
            Dim newRates() As Integer
            Dim newPercents() As Single
            Dim longHeader As String
            Dim longFooter As String
            Try

                sr = New StreamReader(fileName, System.Text.Encoding.GetEncoding(932))
                st = sr.ReadLine
                If st = Module1.filecheck Then
                    pass = sr.ReadLine
                    st = sr.ReadLine
                    If st = Module1.filecheck Then
                        st = sr.ReadLine
                        longHeader = st
                        st = sr.ReadLine
                        Do Until st = Module1.filecheck Or st Is Nothing
                            longHeader = longHeader + vbNewLine + st
                            st = sr.ReadLine
                        Loop
                        st = sr.ReadLine
                        longFooter = st
                        st = sr.ReadLine
                        Do Until st = Module1.fileCheck2 Or st Is Nothing
                            longFooter = longFooter + vbNewLine + st
                            st = sr.ReadLine
                        Loop
                        Dim num As Short
                        num = -1
                        st = sr.ReadLine
                        Do Until st = Module1.filecheck Or st Is Nothing
                            num += 1
                            ReDim Preserve newNames(num)
                            ReDim Preserve newProperties(num)
                            ReDim Preserve newRates(num)
                            ReDim Preserve newPercents(num)
                            newNames(num) = st
                            newProperties(num) = sr.ReadLine
                            newRates(num) = sr.ReadLine
                            newPercents(num) = Val(sr.ReadLine)
                            st = sr.ReadLine
                            st = sr.ReadLine
                        Loop
                        If st = Module1.filecheck Then
                            sr.Close()
                            ' With No, only the entries are taken, and the current path, header
                            ' and footer stay as they are. The file still has to pass every marker
                            ' check before anything changes.
                            If result = DialogResult.Yes Then
                                Module1.Pass = pass
                                Module1.Header = longHeader
                                Module1.Footer = longFooter
                            End If
                            ' From here on, the commit matches the command-line load in
                            ' Form1_Load: the arrays are resized to num, the list is refilled in
                            ' file order, and the last entry is selected.
                            ListBox1.Items.Clear()
                            ReDim listName(num)
                            ReDim listProperty(num)
                            ReDim listRate(num)
                            ReDim listPercent(num)
                            For i As Short = 0 To num
                                listName(i) = newNames(i)
                                listProperty(i) = newProperties(i)
                                listRate(i) = newRates(i)
                                listPercent(i) = newPercents(i)
                                ListBox1.Items.Insert(i, listName(i))
                            Next
                            ListBox1.SelectedIndex = num
                            showProperty(num)
                            selectIndex = num
                            checkAll()
                            StatusBarPanel1.Text = "データファイルを正常に読み出しました。"
                        Else
                            sr.Close()
                            StatusBarPanel1.Text = "データファイルが読み出せませんでした。"
                        End If
                    Else
                        sr.Close()
                        StatusBarPanel1.Text = "データファイルが読み出せませんでした。"
                    End If
                Else
                    sr.Close()
                    StatusBarPanel1.Text = "データファイルが読み出せませんでした。"
                End If
            Catch ex As Exception
                If Not (sr Is Nothing) Then sr.Close()
                StatusBarPanel1.Text = "データファイルが読み出せませんでした。"
                MessageBox.Show(ex.ToString())
            End Try

            '完了

        Else
            StatusBarPanel1.Text = "データファイルから読み出しませんでした。"
        End If
    End Sub

    ''' <summary>
    ''' Changes the path line that MenuItem24 writes as the first line of the exported script. The
    ''' change lives only in Module1 until the settings are saved with MenuItem16.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        'パスを変更
        Dim pass As String
        pass = InputBox("新しいパスを入れてください。", "perlパス変更", Module1.Pass)
        ' An empty answer is treated as no change. That covers the InputBox's Cancel, which also
        ' returns an empty string.
        If pass = "" Then
            StatusBarPanel1.Text = "変更されませんでした。"
        ElseIf pass = Module1.Pass Then
            StatusBarPanel1.Text = "変更されませんでした。"
        Else
            Module1.Pass = pass
            MessageBox.Show( _
            Module1.Pass + vbNewLine + "に変更されました。", _
            "変更確認", _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Information)
            StatusBarPanel1.Text = (Module1.Pass + " に変更されました。")
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        '終了
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the settings file (marker, path, marker, header lines, marker, footer lines, marker)
    ''' and then the association flag file (marker, True/False, marker). Any marker mismatch, or an
    ''' exception, leads to initializeSetUpFile, which rewrites both files with defaults.
    ''' </summary>
    Private Sub OpenSetUpFile()

        Dim objReader As StreamReader
        Dim checkReader As StreamReader
        Try
            '設定ファイルから
            objReader = New StreamReader(Module1.fileName, System.Text.Encoding.GetEncoding(932))
            Dim st As String
            st = objReader.ReadLine()
            ' The first line must equal Module1.filecheck, otherwise the file is treated as
            ' foreign and rebuilt with defaults.
            If st = Module1.filecheck Then
                Dim pass As String
                pass = objReader.ReadLine()
                st = objReader.ReadLine()
                If st = Module1.filecheck Then
                    st = objReader.ReadLine()
                    Dim strHeader As String
                    strHeader = st
                    st = objReader.ReadLine()
                    Dim i As Short
                    ' The header and footer loops stop only at a Module1.filecheck line. Both are
                    ' rejoined with vbNewLine in the same way the data-file reader does it.
                    Do Until st = Module1.filecheck
                        strHeader = strHeader + vbNewLine + st
                        st = objReader.ReadLine()
                        i = i + 1
                    Loop
                    i = 0
                    st = objReader.ReadLine()
                    Dim strFooter As String
                    strFooter = st
                    st = objReader.ReadLine()
                    Do Until st = Module1.filecheck
                        strFooter = strFooter + vbNewLine + st
                        st = objReader.ReadLine()
                        i = i + 1
                    Loop
                    objReader.Close()
                    ' Module1 is updated only after the whole settings file has matched its
                    ' markers, and before the flag file is checked.
                    Module1.Pass = pass
                    Module1.Header = strHeader
                    Module1.Footer = strFooter
                    ' The flag file records whether the .rpr association is registered, so the
                    ' menu checkbox can be restored without reading the registry.
                    checkReader = New StreamReader(Module1.rprFileName, System.Text.Encoding.GetEncoding(932))
                    Dim rpr As Boolean
                    st = checkReader.ReadLine()
                    If st = Module1.filecheck Then
                        ' The middle line converts implicitly to Boolean. A line such as "True" or
                        ' "False" works, and anything else throws into the Catch block.
                        rpr = checkReader.ReadLine()
                        st = checkReader.ReadLine()
                        If st = Module1.filecheck Then
                            checkReader.Close()
                            Module1.rpr = rpr
                            If Module1.rpr Then MenuItem29.Checked = True
                            StatusBarPanel1.Text = "設定ファイルを正常に読み出しました。"
                        Else
                            checkReader.Close()
                            ' When only the closing marker is wrong, just the flag file is
                            ' rewritten as False. The settings already read are kept, and
                            ' Module1.rpr is left unchanged.
                            Dim sw As New StreamWriter(Module1.rprFileName, False, System.Text.Encoding.GetEncoding(932))
                            sw.WriteLine(Module1.filecheck)
                            sw.WriteLine(False)
                            sw.WriteLine(Module1.filecheck)
                            sw.Close()
                            StatusBarPanel1.Text = "設定ファイルを正常に読み出しました。"

                        End If
                    Else
                        checkReader.Close()
                        ' A flag file whose first line is not the marker resets both files. That
                        ' also replaces the settings just read with the defaults.
                        initializeSetUpFile()
                    End If
                Else
                    objReader.Close()
                    initializeSetUpFile()
                End If
            Else
                objReader.Close()
                initializeSetUpFile()
            End If

        Catch ex As Exception
            ' If the StreamReader could not be created, objReader is Nothing and Close throws. The
            ' inner handler then still writes the default files, only without showing the message.
            ' checkReader is closed first, or the flag file could not be rewritten.
            If Not (checkReader Is Nothing) Then checkReader.Close()
            Try
                objReader.Close()
                MessageBox.Show(ex.ToString())
                initializeSetUpFile()
            Catch ex2 As Exception
                initializeSetUpFile()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Writes the default path, header and footer in the same marker layout that OpenSetUpFile and
    ''' MenuItem16 use, and a flag file set to False. It then mirrors those values into Module1, so
    ''' memory and disk agree.
    ''' </summary>
    Private Sub initializeSetUpFile()
        '設定ファイルの初期化
        Dim sw As New StreamWriter(Module1.fileName, False, System.Text.Encoding.GetEncoding(932))
        sw.WriteLine(Module1.filecheck)
        sw.WriteLine(Module1.initialPass)
        sw.WriteLine(Module1.filecheck)
        sw.WriteLine(Module1.initialHeader)
        sw.WriteLine(Module1.filecheck)
        sw.WriteLine(Module1.initialFooter)
        sw.WriteLine(Module1.filecheck)
        sw.Close()
        Module1.Pass = Module1.initialPass
        Module1.Header = Module1.initialHeader
        Module1.Footer = Module1.initialFooter
        'rpr
        Dim sw2 As New StreamWriter(Module1.rprFileName, False, System.Text.Encoding.GetEncoding(932))
        ' The flag file is reset together with the settings. Module1.rpr becomes False and the
        ' user is asked to do the basic setup.
        sw2.WriteLine(Module1.filecheck)
        sw2.WriteLine(False)
        sw2.WriteLine(Module1.filecheck)
        sw2.Close()
        Module1.rpr = False
        StatusBarPanel1.Text = "設定にて基本設定を行ってください。"
    End Sub

    ''' <summary>
    ''' Reads a set.orz file in the application folder with the VB runtime's Input function: a
    ''' leading tag, then the path, header and footer. If reading fails for any reason, the file is
    ''' recreated with Write using the initial values.
    ''' </summary>
    Private Sub openSetupFile_()
        Module1.fileName = Module1.GetAppPath + "\set.orz"
        Dim strHeader As String
        Dim fnum As Integer
        Dim Pass As String
        Dim strHead As String
        Dim strFoot As String
        Try
            ' FreeFile supplies an unused runtime file number, and FileClose releases it after the
            ' four values are read.
            fnum = FreeFile()
            FileOpen(fnum, Module1.fileName, OpenMode.Input)
            Input(fnum, strHeader)
            Input(fnum, Pass)
            Input(fnum, strHead)
            Input(fnum, strFoot)
            FileClose(fnum)
            StatusBarPanel1.Text = "設定を正常に読み出しました。"
        Catch ex As Exception
            '設定ファイルの初期化
            strHeader = "RealPeach"
            Pass = initialPass
            strHead = initialHeader
            strFoot = initialFooter
            ' Write puts each value in the quoted, comma-separated form that Input reads back, so
            ' a file generated here loads on the next call.
            fnum = FreeFile()
            FileOpen(fnum, fileName, OpenMode.Output)
            Write(fnum, strHeader)
            Write(fnum, Pass)
            Write(fnum, strHead)
            Write(fnum, strFoot)
            FileClose(fnum)
            StatusBarPanel1.Text = "設定ファイルを自動生成しました。"
        End Try
        ' Both the success path and the regenerate path end here, so Module1 always receives the
        ' values that are now in the file.
        Header = strHead
        Footer = strFoot
        Module1.Pass = Pass

    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ' Form2 edits the header when useTextArea is True and the footer when it is False, as
        ' MenuItem14 sets it. After the dialog, doneTextArea tells whether the text was changed.
        Module1.useTextArea = True
        Dim Form2 As New Form2
        Form2.ShowDialog()
        If Module1.doneTextArea Then
            StatusBarPanel1.Text = "ヘッダーは変更されました。"
            ' With no entry selected, the placeholder preview stays. Otherwise the preview is
            ' redrawn using the raw text box contents, so unsaved edits show inside the new
            ' header.
            If selectIndex = -1 Then

            Else
                Dim html As String
                html = Module1.Header + "<P><font color=" + _
                Module1.DAP + "#FF0000" + _
                Module1.DAP + " size=4><B>" + _
                TextBox1.Text + "<P>" + _
                TextBox2.Text + Module1.Footer
                writeBrowser(html)
            End If
        Else
            StatusBarPanel1.Text = "ヘッダーは変更されませんでした。"
        End If
    End Sub

    ''' <summary>
    ''' Overwrites Module1.fileName with the current path, header and footer, in the layout that
    ''' OpenSetUpFile reads at start-up. Entries are not included.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Dim result As DialogResult = MessageBox.Show( _
        "パス・ヘッダー・フッターの設定を保存しますか？", _
        "設定の保存", _
        MessageBoxButtons.OKCancel, _
        MessageBoxIcon.Question)
        If result = DialogResult.OK Then
            Dim sw As New StreamWriter(Module1.fileName, False, System.Text.Encoding.GetEncoding(932))
            sw.WriteLine(Module1.filecheck)
            sw.WriteLine(Module1.Pass)
            sw.WriteLine(Module1.filecheck)
            sw.WriteLine(Module1.Header)
            sw.WriteLine(Module1.filecheck)
            sw.WriteLine(Module1.Footer)
            sw.WriteLine(Module1.filecheck)
            sw.Close()
            StatusBarPanel1.Text = "設定ファイルを保存しました。"
        Else
            StatusBarPanel1.Text = "設定ファイルは保存されませんでした。"
        End If
    End Sub

    ''' <summary>
    ''' Restores the default settings in both memory and the settings file, and also resets the
    ''' association flag. Registry keys are not touched.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Dim result As DialogResult = MessageBox.Show( _
        "パス・ヘッダー・フッターの設定を初期化しますか？", _
        "設定の初期化", _
        MessageBoxButtons.OKCancel, _
        MessageBoxIcon.Question)
        If result = DialogResult.OK Then
            initializeSetUpFile()
            StatusBarPanel1.Text = "設定ファイルは初期化されました。"
        Else
            StatusBarPanel1.Text = "設定ファイルは初期化されませんでした。"
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the header editor, but with useTextArea False so that Form2 works on the
    ''' footer.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Module1.useTextArea = False
        Dim Form2 As New Form2
        Form2.ShowDialog()
        If Module1.doneTextArea Then
            StatusBarPanel1.Text = "フッターは変更されました。"
            If selectIndex = -1 Then

            Else
                Dim html As String
                html = Module1.Header + "<P><font color=" + _
                Module1.DAP + "#FF0000" + _
                Module1.DAP + " size=4><B>" + _
                TextBox1.Text + "<P>" + _
                TextBox2.Text + Module1.Footer
                writeBrowser(html)
            End If
        Else
            StatusBarPanel1.Text = "フッターは変更されませんでした。"
        End If
    End Sub

    ''' <summary>
    ''' Exports the current settings to a user-chosen file in the settings layout. The file can be
    ''' loaded back through MenuItem18.
    ''' </summary>
    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        Dim result As DialogResult = MessageBox.Show( _
        "現在の設定をファイルに保存します。", _
        "設定の外部保存", _
        MessageBoxButtons.YesNo, _
        MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            SaveFileDialog1.FileName = Module1.fileName
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim fileName As String = SaveFileDialog1.FileName
                Dim sw As New StreamWriter(fileName, False, System.Text.Encoding.GetEncoding(932))
                sw.WriteLine(Module1.filecheck)
                sw.WriteLine(Module1.Pass)
                sw.WriteLine(Module1.filecheck)
                sw.WriteLine(Module1.Header)
                sw.WriteLine(Module1.filecheck)
                sw.WriteLine(Module1.Footer)
                sw.WriteLine(Module1.filecheck)
                sw.Close()
                StatusBarPanel1.Text = "設定ファイルを " + fileName + " に保存しました。"
            Else
                StatusBarPanel1.Text = "外部ファイルに保存されませんでした。"
            End If

        Else
            StatusBarPanel1.Text = "外部ファイルに保存されませんでした。"
        End If

    End Sub

    ''' <summary>
    ''' Imports path, header and footer from a chosen file into Module1 only. The settings file on
    ''' disk stays as it was until MenuItem16 saves.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        'ファイル選択ダイアログの表示
        OpenFileDialog1.FileName = Module1.fileName
        Dim result As DialogResult = MessageBox.Show( _
            "外部ファイルから設定を読み出します。" + vbNewLine + "（現在の設定は失われます）", _
            "外部設定の読み出し", _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim fileName As String = OpenFileDialog1.FileName
                Dim objReader As StreamReader
                Try
                    objReader = New StreamReader(fileName, System.Text.Encoding.GetEncoding(932))
                    Dim Pass As String
                    Dim st As String
                    st = objReader.ReadLine()
                    If st = Module1.filecheck Then
                        Pass = objReader.ReadLine()
                        st = objReader.ReadLine()
                        If st = Module1.filecheck Then
                            st = objReader.ReadLine()
                            Dim strHeader As String
                            strHeader = st
                            st = objReader.ReadLine()
                            ' Reaching the end of the file before a marker throws
                            ' EndOfStreamException. The Catch block then reports failure, and
                            ' Module1 is left untouched.
                            Do Until st = Module1.filecheck
                                If st Is Nothing Then Throw New EndOfStreamException()
                                strHeader = strHeader + vbNewLine + st
                                st = objReader.ReadLine()
                            Loop
                            st = objReader.ReadLine()
                            Dim strFooter As String
                            strFooter = st
                            st = objReader.ReadLine()
                            ' The footer may end at either marker. A settings file ends it with
                            ' filecheck and a data file with fileCheck2, so both kinds of file
                            ' supply settings here.
                            Do Until st = Module1.filecheck Or st = Module1.fileCheck2
                                If st Is Nothing Then Throw New EndOfStreamException()
                                strFooter = strFooter + vbNewLine + st
                                st = objReader.ReadLine()
                            Loop
                            objReader.Close()
                            Module1.Pass = Pass
                            Module1.Header = strHeader
                            Module1.Footer = strFooter
                            StatusBarPanel1.Text = "外部設定ファイルを正常に読み出しました。"
                        Else
                            objReader.Close()
                            StatusBarPanel1.Text = "外部設定ファイルが読み出せませんでした。"
                        End If
                    Else
                        objReader.Close()
                        StatusBarPanel1.Text = "外部設定ファイルが読み出せませんでした。"
                    End If

                Catch ex As Exception
                    If Not (objReader Is Nothing) Then objReader.Close()
                    StatusBarPanel1.Text = "外部設定ファイルが読み出せませんでした。"
                End Try
            Else
                StatusBarPanel1.Text = "外部ファイルから読み出しませんでした。"
            End If
        Else
            StatusBarPanel1.Text = "外部ファイルから読み出しませんでした。"
        End If

    End Sub

    ''' <summary>
    ''' Writes the given HTML to RealPeach.html in the application folder and points the embedded
    ''' browser at that file. Form1_Closed deletes the file on exit.
    ''' </summary>
    Private Sub writeBrowser(ByVal html As String)
        Dim fileName As String
        fileName = Module1.GetAppPath + "\RealPeach.html"
        ' The page is written in Shift JIS, the same encoding used for the settings and data
        ' files.
        Dim objWriter As New StreamWriter(fileName, False, System.Text.Encoding.GetEncoding(932))
        objWriter.WriteLine(html)
        objWriter.Close()
        AxWebBrowser1.Navigate(fileName)
    End Sub

    ''' <summary>
    ''' Starts a fresh list after confirmation. The arrays are not cleared here: the next append
    ''' uses ListBox1's count (0) as its index, and ReDim Preserve then shrinks the arrays to that
    ''' size.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        '新規作成
        Dim result As DialogResult = MessageBox.Show( _
            "今のデータは全て失われます。", _
            "新規作成", _
            MessageBoxButtons.OKCancel, _
            MessageBoxIcon.Warning)
        If result = DialogResult.OK Then
            Button1.Enabled = True
            Button2.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            TextBox1.Enabled = True
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            Label2.Enabled = True
            ' selectIndex is set to -1 so that the next Button3 press appends instead of
            ' replacing.
            ListBox1.Items.Clear()
            selectIndex = -1
            checkAll()
            addList()
            StatusBarPanel1.Text = "データが初期化されました。"
        Else
            StatusBarPanel1.Text = "初期化をあきらめました。"
        End If
    End Sub

    ''' <summary>
    ''' Re-evaluating on each keystroke enables or disables the save buttons as soon as the weight
    ''' text becomes or stops being a number.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        checkAll()
    End Sub

    ''' <summary>
    ''' While True, checkAll skips summing listRate and keeps the draw controls disabled. It is set
    ''' around list edits where ListBox1's count and the arrays' length can differ, for example
    ''' during the insert-then-remove in Button3.
    ''' </summary>
    Dim checkAllFrag As Boolean = False
    ''' <summary>
    ''' Recomputes which controls are enabled from the list size, the selection, the text box
    ''' contents and the weight total. For example, with three entries and the first one selected,
    ''' up is disabled and down and delete are enabled.
    ''' </summary>
    Private Sub checkAll()
        'リストが一つもない時
        If ListBox1.Items.Count = 0 Then
            Button2.Enabled = False
            Button6.Enabled = False
            Button7.Enabled = False
            MenuItem21.Enabled = False
            MenuItem22.Enabled = False
            MenuItem23.Enabled = False
            MenuItem6.Enabled = False
            MenuItem9.Enabled = False
            Button8.Enabled = False
        Else
            Button2.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            MenuItem21.Enabled = True
            MenuItem22.Enabled = True
            MenuItem23.Enabled = True
            MenuItem6.Enabled = True
            MenuItem9.Enabled = True
            Button8.Enabled = True
        End If
        MenuItem25.Enabled = True
        Button1.Enabled = True
        ' Button3 and Button5 need a non-empty title and a weight that Double.Parse accepts. A
        ' failed parse also puts a warning in the status bar.
        If Not (TextBox1.Text = "") Then
            If Not (TextBox3.Text = "") Then
                Try
                    Double.Parse(TextBox3.Text)
                    Button3.Enabled = True
                    Button5.Enabled = True
                Catch
                    StatusBarPanel1.Text = "数字以外は入力できません"
                    Button3.Enabled = False
                    Button5.Enabled = False
                End Try
            Else
                Button3.Enabled = False
                Button5.Enabled = False
            End If
        Else
            Button3.Enabled = False
            Button5.Enabled = False
        End If
        Dim num As Short
        ' This block repeats and refines the count checks above and has the final say, since it
        ' runs last. A single entry cannot move, and the first or last entry cannot move past its
        ' end.
        num = ListBox1.Items.Count
        If num > 0 Then
            Button2.Enabled = True
            MenuItem23.Enabled = True
            If num = 1 Then
                Button6.Enabled = False
                MenuItem21.Enabled = False
                Button7.Enabled = False
                MenuItem22.Enabled = False
            Else
                Button6.Enabled = True
                MenuItem21.Enabled = True
                Button7.Enabled = True
                MenuItem22.Enabled = True
                If ListBox1.SelectedIndex = 0 Then
                    Button6.Enabled = False
                    MenuItem21.Enabled = False
                ElseIf ListBox1.SelectedIndex = num - 1 Then
                    Button7.Enabled = False
                    MenuItem22.Enabled = False
                End If
            End If
            ' The draw controls are enabled only when the weights sum to more than 0. Otherwise
            ' Button8's pick range would be empty.
            If checkAllFrag = False Then
                Dim n As Integer
                For i As Short = 0 To num - 1
                    n = n + listRate(i)
                Next
                If n = 0 Then
                    MenuItem9.Enabled = False
                    Button8.Enabled = False
                Else
                    MenuItem9.Enabled = True
                    Button8.Enabled = True
                End If
            Else
                MenuItem9.Enabled = False
                Button8.Enabled = False
            End If
        Else
            Button2.Enabled = False
            Button6.Enabled = False
            Button7.Enabled = False
            MenuItem23.Enabled = False
            MenuItem21.Enabled = False
            MenuItem22.Enabled = False
            MenuItem9.Enabled = False
            Button8.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the text boxes as an entry. With selectIndex = -1 the entry is appended at the end;
    ''' otherwise it replaces the selected one. All percentages are then recomputed from the new
    ''' weight total.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Short
        Dim listRateSum1 As Integer
        Dim newName As String
        Dim newProperty As String
        Dim newRate As Integer
        newName = TextBox1.Text
        newProperty = TextBox2.Text
        ' The weight text converts implicitly to Integer. checkAll has already required it to
        ' parse as a number before this button is enabled.
        newRate = TextBox3.Text
        newProperty = propertyBR(newProperty)
        ' Appending grows every array by one to index i, the new count minus one, before the
        ' values are stored.
        If selectIndex = -1 Then
            i = ListBox1.Items.Count
            ListBox1.Items.Insert(i, newName)
            ReDim Preserve listName(i)
            ReDim Preserve listProperty(i)
            ReDim Preserve listRate(i)
            ReDim Preserve listPercent(i)
        Else
            i = selectIndex
            checkAllFrag = True
            ' The new title is inserted in front of the old one, and the old one, now at i + 1, is
            ' removed. checkAllFrag covers the moment when the list holds one item more than the
            ' arrays.
            ListBox1.Items.Insert(i, newName)
            ListBox1.Items.RemoveAt(i + 1)
            checkAllFrag = False
        End If
        listName(i) = newName
        listProperty(i) = newProperty
        listRate(i) = newRate

        ' Example: weights 2 and 3 give listRateSum 5, so the percentages become 40 and 60. When
        ' the sum is 0, every entry gets 0 instead of being divided by zero.
        For j As Short = 0 To ListBox1.Items.Count - 1
            listRateSum1 += listRate(j)
        Next
        listRateSum = listRateSum1
        For k As Short = 0 To ListBox1.Items.Count - 1
            If listRateSum = 0 Then
                listPercent(k) = 0
            Else
                listPercent(k) = listRate(k) / listRateSum * 100
            End If
        Next
        showProperty(i)
        ListBox1.SelectedIndex = i
    End Sub

    ''' <summary>
    ''' Loads entry num into the text boxes and the preview, or blanks the form through addList when
    ''' num is negative. It ends with checkAll, so the callers do not need to.
    ''' </summary>
    Private Sub showProperty(ByVal num As Short)
        If num < 0 Then
            addList()
        Else
            TextBox1.Text = listName(num)
            TextBox2.Text = listProperty(num)
            TextBox3.Text = listRate(num)
            ' The percentage is shown rounded to 4 decimal places, for example 33.3333% for one
            ' weight out of three equal ones.
            Label2.Text = System.Math.Round(listPercent(num), 4).ToString + "%"
            Dim html As String
            ' The preview wraps the entry in the same header, red bold font and footer that the
            ' exported script prints. Module1.DAP surrounds the colour value.
            html = Module1.Header + "<P><font color=" + _
            Module1.DAP + "#FF0000" + _
            Module1.DAP + " size=4><B>" + _
            listName(num) + "<P>" + _
            listProperty(num) + Module1.Footer
            writeBrowser(html)
            selectIndex = num
        End If
        checkAll()
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex from code also raises this event, so moves, deletes and loads all
    ''' refresh the form through showProperty.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        selectIndex = ListBox1.SelectedIndex
        showProperty(selectIndex)
    End Sub

    ''' <summary>
    ''' Resets the form to an unsaved new entry: placeholder title and description, weight 0, no
    ''' percentage, and the placeholder preview.
    ''' </summary>
    Private Sub addList()
        selectIndex = -1
        TextBox1.Text = "＜タイトル＞"
        TextBox2.Text = "＜説明＞"
        TextBox3.Text = "0"
        Label2.Text = ""
        writeBrowser("<html><body>ここにプレビューが表示されます。</body></html>")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        addList()
    End Sub


    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        addList()
    End Sub

    ''' <summary>
    ''' A click on empty space leaves SelectedIndex at -1, which switches the form to new-entry
    ''' mode.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        Dim num As Short
        num = ListBox1.SelectedIndex
        If num >= 0 Then
            showProperty(num)
            selectIndex = num
        Else
            addList()
        End If
    End Sub

    ''' <summary>
    ''' Throws away unsaved edits by reloading the stored values of the selected entry, or the blank
    ''' form when none is selected.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If selectIndex = -1 Then
            addList()
        Else
            showProperty(selectIndex)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        eraseList()
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        eraseList()
    End Sub

    ''' <summary>
    ''' Removes the selected entry by copying every other entry down over it and then shrinking the
    ''' arrays by one. For example, deleting index 1 of A, B, C leaves A, C.
    ''' </summary>
    Private Sub eraseList()
        Dim num As Short
        Dim num2 As Short
        num = ListBox1.SelectedIndex
        checkAllFrag = True
        Dim lastnum As Short
        lastnum = ListBox1.Items.Count - 1
        num2 = 0
        ' listPercent is not shifted here, because every percentage is recomputed from the weights
        ' below.
        For i As Short = 0 To lastnum
            If Not (i = num) Then
                listName(num2) = listName(i)
                listProperty(num2) = listProperty(i)
                listRate(num2) = listRate(i)
                num2 += 1
            End If
        Next
        ListBox1.Items.RemoveAt(num)
        ' Shrinking the last single entry gives a bound of -1, which leaves the arrays empty.
        ReDim Preserve listName(lastnum - 1)
        ReDim Preserve listProperty(lastnum - 1)
        ReDim Preserve listRate(lastnum - 1)
        ReDim Preserve listPercent(lastnum - 1)
        Dim listRateSum1 As Integer
        For i As Short = 0 To ListBox1.Items.Count - 1
            listRateSum1 += listRate(i)
        Next
        listRateSum = listRateSum1
        For k As Short = 0 To ListBox1.Items.Count - 1
            If listRateSum = 0 Then
                listPercent(k) = 0
            Else
                listPercent(k) = listRate(k) / listRateSum * 100
            End If
        Next
        Dim newnum As Short
        ' After deleting the only entry the form goes blank. Otherwise the same index is selected,
        ' which now holds the following entry, or the new last entry if the last one was removed.
        If lastnum = 0 Then
            addList()
        Else
            If num = lastnum Then
                newnum = lastnum - 1
            Else
                newnum = num
            End If
            selectIndex = newnum
            ListBox1.SelectedIndex = newnum
            showProperty(newnum)
        End If
        StatusBarPanel1.Text = "削除しました。"
        checkAllFrag = False
        checkAll()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Click

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Click

    End Sub

    ''' <summary>
    ''' Clears the placeholder title when the box is first clicked, so the user does not have to
    ''' delete it by hand.
    ''' </summary>
    Private Sub TextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseDown
        If TextBox1.Text = "＜タイトル＞" Then
            sender.Text = ""
        End If
    End Sub

    Private Sub TextBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseDown
        If sender.Text = "＜説明＞" Then
            sender.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Removes the preview page that writeBrowser leaves in the application folder.
    ''' </summary>
    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim fileName As String
        fileName = Module1.GetAppPath + "\RealPeach.html"
        File.Delete(fileName)
    End Sub


    ''' <summary>
    ''' Always appends the text boxes as a new entry, whatever is selected, and then recomputes the
    ''' percentages the same way as Button3.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i As Short
        Dim listRateSum1 As Integer
        Dim newName As String
        Dim newProperty As String
        Dim newRate As Integer
        newName = TextBox1.Text
        newProperty = TextBox2.Text
        newRate = TextBox3.Text
        newProperty = propertyBR(newProperty)
        i = ListBox1.Items.Count
        ListBox1.Items.Insert(i, newName)
        ReDim Preserve listName(i)
        ReDim Preserve listProperty(i)
        ReDim Preserve listRate(i)
        ReDim Preserve listPercent(i)
        listName(i) = newName
        listProperty(i) = newProperty
        listRate(i) = newRate
        For j As Short = 0 To ListBox1.Items.Count - 1
            listRateSum1 += listRate(j)
        Next
        listRateSum = listRateSum1
        For k As Short = 0 To ListBox1.Items.Count - 1
            If listRateSum = 0 Then
                listPercent(k) = 0
            Else
                listPercent(k) = listRate(k) / listRateSum * 100
            End If
        Next
        selectIndex = i
        showProperty(i)
        ListBox1.SelectedIndex = i
    End Sub
    ''' <summary>
    ''' Turns CRLF or LF line breaks into HTML line breaks. The description then stays on one line,
    ''' which the data-file reader and the single-quoted literals in the exported script both
    ''' require.
    ''' </summary>
    Private Function propertyBR(ByVal str As String)
        Return System.Text.RegularExpressions.Regex.Replace(str, "\r?\n", "<BR />")
    End Function

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'down
        Dim num As Short
        num = ListBox1.SelectedIndex
        down(num)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        'up
        Dim num As Short
        num = ListBox1.SelectedIndex
        up(num)

    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        Dim num As Short
        num = ListBox1.SelectedIndex
        up(num)
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        Dim num As Short
        num = ListBox1.SelectedIndex
        down(num)
    End Sub
    ''' <summary>
    ''' Swaps entry n with the one above it in all four arrays and in ListBox1, then selects the
    ''' moved entry at its new index. checkAll keeps up disabled for the first entry, so n - 1 is a
    ''' valid index.
    ''' </summary>
    Private Sub up(ByVal n As Short)
        Dim m As Short
        m = n - 1
        checkAllFrag = True
        Dim tmpName As String
        Dim tmpProperty As String
        Dim tmpRate As Integer
        Dim tmpPercent As Single
        tmpName = listName(m)
        tmpProperty = listProperty(m)
        tmpRate = listRate(m)
        tmpPercent = listPercent(m)
        listName(m) = listName(n)
        listProperty(m) = listProperty(n)
        listRate(m) = listRate(n)
        listPercent(m) = listPercent(n)
        listName(n) = tmpName
        listProperty(n) = tmpProperty
        listRate(n) = tmpRate
        listPercent(n) = tmpPercent
        ' A copy is inserted at m, which pushes the original to n + 1, where it is removed. For
        ' example, A, B, C with n = 1 becomes A, B, A, C and then B, A, C.
        ListBox1.Items.Insert(m, ListBox1.Items(n))
        ListBox1.Items.RemoveAt(n + 1)
        If m < 0 Then m = 0
        ListBox1.SelectedIndex = m
        selectIndex = m
        showProperty(m)
        checkAllFrag = False
        checkAll()
    End Sub
    ''' <summary>
    ''' Mirror of up: swaps entry n with the one below it. checkAll disables down for the last
    ''' entry.
    ''' </summary>
    Private Sub down(ByVal n As Short)
        Dim m As Short
        m = n + 1
        checkAllFrag = True
        Dim tmpName As String
        Dim tmpProperty As String
        Dim tmpRate As Integer
        Dim tmpPercent As Single
        tmpName = listName(m)
        tmpProperty = listProperty(m)
        tmpRate = listRate(m)
        tmpPercent = listPercent(m)
        listName(m) = listName(n)
        listProperty(m) = listProperty(n)
        listRate(m) = listRate(n)
        listPercent(m) = listPercent(n)
        listName(n) = tmpName
        listProperty(n) = tmpProperty
        listRate(n) = tmpRate
        listPercent(n) = tmpPercent
        ' The copy goes after the lower neighbour, and then the original at n is removed. For
        ' example, A, B, C with n = 0 becomes B, A, C.
        ListBox1.Items.Insert(m + 1, ListBox1.Items(n))
        ListBox1.Items.RemoveAt(n)
        If m > ListBox1.Items.Count - 1 Then m = ListBox1.Items.Count - 1
        ListBox1.SelectedIndex = m
        selectIndex = m
        showProperty(m)
        checkAllFrag = False
        checkAll()
    End Sub

    ''' <summary>
    ''' Saves settings and entries together in the layout that Form1_Load and MenuItem5 read back.
    ''' Weights and percentages are written as text by ToString.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        SaveFileDialog2.FileName = Module1.dataName
        If SaveFileDialog2.ShowDialog() = DialogResult.OK Then
            Dim fileName As String = SaveFileDialog2.FileName
            Dim sw As New StreamWriter(fileName, False, System.Text.Encoding.GetEncoding(932))
            sw.WriteLine(Module1.filecheck)
            sw.WriteLine(Module1.Pass)
            sw.WriteLine(Module1.filecheck)
            sw.WriteLine(Module1.Header)
            sw.WriteLine(Module1.filecheck)
            sw.WriteLine(Module1.Footer)
            ' fileCheck2 ends the footer here, which lets MenuItem18 also take settings from a
            ' data file.
            sw.WriteLine(Module1.fileCheck2)
            For i As Short = 0 To ListBox1.Items.Count - 1
                sw.WriteLine(listName(i))
                sw.WriteLine(listProperty(i))
                sw.WriteLine(listRate(i))
                sw.WriteLine(listPercent(i))
                sw.WriteLine(Module1.fileCheck2)

            Next
            ' The closing marker is what the readers test for before they replace any data.
            sw.WriteLine(Module1.filecheck)
            sw.Close()

            StatusBarPanel1.Text = "完全データファイルを " + fileName + " に保存しました。"
        Else
            StatusBarPanel1.Text = "データファイルを保存しませんでした。"
        End If
    End Sub

    ''' <summary>
    ''' Toggles the .rpr association under HKEY_CLASSES_ROOT and stores the new state in the flag
    ''' file, which OpenSetUpFile reads at start-up to set the checkbox.
    ''' </summary>
    Private Sub MenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem29.Click
        ' Removal runs only when the flag and the checkbox both say the association exists.
        ' Otherwise the keys are written, even if they are already present.
        If Module1.rpr And sender.checked = True Then
            Try
                Dim extension As String = ".rpr"
                Dim ProgId As String
                ProgId = Application.ProductName

                ' 拡張子とプログラムの関連付けを削除する
                Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree(extension)
                ' The ProgId is Application.ProductName, the same key that the registration branch
                ' creates.
                Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree(ProgId)

                'RPRファイルの検査
                Module1.rpr = False
                MenuItem29.Checked = False
                Dim sw As New StreamWriter(Module1.rprFileName, False, System.Text.Encoding.GetEncoding(932))
                sw.WriteLine(Module1.filecheck)
                sw.WriteLine(False)
                sw.WriteLine(Module1.filecheck)
                sw.Close()
                StatusBarPanel1.Text = "RPRファイルの関連付けを削除しました。"

            Catch ex As Exception
                ' The flag is cleared even when the registry deletion fails, so the menu and the
                ' flag file still show the association as removed.
                MessageBox.Show(ex.ToString())
                'RPRファイルの検査
                Module1.rpr = False
                MenuItem29.Checked = False
                Dim sw As New StreamWriter(Module1.rprFileName, False, System.Text.Encoding.GetEncoding(932))
                sw.WriteLine(Module1.filecheck)
                sw.WriteLine(False)
                sw.WriteLine(Module1.filecheck)
                sw.Close()
                StatusBarPanel1.Text = "RPRファイルの関連付けを削除しました。"
            End Try
        Else
            Try
                Dim extension As String = ".rpr"
                Dim ProgId As String
                ProgId = Application.ProductName
                Dim name As String = "RealPeachデータファイル"
                Dim verb As String = "open"
                Dim menuText As String = "RealPeachで開く(&O)"
                ' The executable path is quoted and %1 is passed as its own argument, so Explorer
                ' hands the opened file's path to Form1_Load as a command-line argument.
                Dim command As String = _
                """" + Application.ExecutablePath + """ %1"
                Dim executableFile As String = Application.ExecutablePath
                Dim indexNumber As Integer = 0 ' アイコン番号
                Dim regkey As Microsoft.Win32.RegistryKey
                Dim subkey As Microsoft.Win32.RegistryKey

                ' 拡張子とプログラムの関連付けをする
                Dim key As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.Registry.ClassesRoot.CreateSubKey _
                (extension)
                ' The .rpr key's default value names the ProgId, and the ProgId key carries the
                ' display name, the open verb and the icon.
                key.SetValue("", ProgId)
                key.Close()

                ' 値名にProgID、 値のデータに表示名を設定する
                subkey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(ProgId)
                subkey.SetValue("", name)

                ' 値名shell\open\command、値のデータにコマンドを設定する
                regkey = subkey
                ' Each CreateSubKey returns a new key, and the parent is closed once it is no
                ' longer needed. This builds ProgId\shell\open\command.
                subkey = subkey.CreateSubKey("shell\" & verb)
                regkey.Close()
                subkey.SetValue("", menuText)

                regkey = subkey
                subkey = subkey.CreateSubKey("command")
                regkey.Close()
                subkey.SetValue("", command)
                subkey.Close()

                ' 値名DefaultIcon、値のデータにアイコンのパスを設定する
                regkey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(ProgId + "\DefaultIcon")
                ' The icon is given as the executable path plus an icon index, here 0.
                regkey.SetValue("", executableFile & "," _
                & indexNumber.ToString())
                regkey.Close()

                'RPRファイルの検査
                MenuItem29.Checked = True
                ' The flag file is updated only after every registry write has succeeded. On an
                ' exception, the checkbox and the flag keep their previous state.
                Module1.rpr = True

                Dim sw As New StreamWriter(Module1.rprFileName, False, System.Text.Encoding.GetEncoding(932))
                sw.WriteLine(Module1.filecheck)
                sw.WriteLine(True)
                sw.WriteLine(Module1.filecheck)
                sw.Close()
                StatusBarPanel1.Text = "RPRファイルの関連付けを行いました。"

            Catch ex As Exception
                MessageBox.Show(ex.ToString())
            End Try

        End If
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

    ''' <summary>
    ''' Draws one entry at random in proportion to its weight, then selects and shows it.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim runningTotal As Integer
        Dim chosen As Short
        Dim itemCount As Short
        Dim pick As Integer
        Dim rateTotal As Integer = 0
        itemCount = ListBox1.Items.Count
        runningTotal = 0

        For i As Short = 0 To itemCount - 1
            rateTotal += listRate(i)
        Next
        ' As in the exported Perl script, pick is a whole number from 0 to rateTotal - 1 and the
        ' first entry whose running total is greater than pick is chosen. With weights 2 and 3,
        ' picks 0 and 1 choose entry 0 and picks 2 to 4 choose entry 1.
        Randomize()
        pick = Int(Rnd() * rateTotal)
        For i As Integer = 0 To itemCount - 1
            runningTotal += listRate(i)
            If runningTotal > pick Then
                chosen = i
                Exit For
            End If
        Next
        ' chosen starts at 0. checkAll enables this button only when the weight total is above 0,
        ' so the loop always finds an entry.
        selectIndex = chosen
        ListBox1.SelectedIndex = chosen
        showProperty(chosen)
        checkAll()
    End Sub

    ''' <summary>
    ''' Writes a Perl CGI script with the entries as $luck1, $luck2 and so on, a weighted draw over
    ''' cumulative thresholds, and HTML output framed by the current header and footer.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        SaveFileDialog3.FileName = Module1.CGIName
        If SaveFileDialog3.ShowDialog() = DialogResult.OK Then

            Dim fileName As String = SaveFileDialog3.FileName
            Dim lastnum As Short
            lastnum = ListBox1.Items.Count - 1
            Dim rateTotal As Integer
            For i As Short = 0 To lastnum
                rateTotal += listRate(i)
            Next
            Dim sw As New StreamWriter(fileName, False, System.Text.Encoding.GetEncoding(932))
            ' The path setting is written verbatim as the script's first line.
            sw.WriteLine(Module1.Pass)
            sw.WriteLine("")
            sw.WriteLine("## おみくじスクリプト")
            sw.WriteLine("## lucky.cgi v1.6 (1998/07/19)")
            sw.WriteLine("## (c)1997-1999 Kent Web (webmaster@kent-web.com)")
            sw.WriteLine("## http://www.kent-web.com/")
            sw.WriteLine("")
            sw.WriteLine("## おみくじ生成スクリプト")
            sw.WriteLine("## realpeach.exe v0.1")
            sw.WriteLine("## 2008/05/10")
            sw.WriteLine("## sampleauthor/見本太郎 (author@mail.example)")
            sw.WriteLine("## http://www.homepage.example/user/sampleauthor/")
            sw.WriteLine("## http://blog.example/sampleauthor/")
            sw.WriteLine("")
            sw.WriteLine("## 常におみくじモード=0")
            ' $kind is fixed at 0, so only the HTML branch runs. The Location and plain-print
            ' branches are written but not taken.
            sw.WriteLine("$kind = 0;")
            sw.WriteLine("")
            sw.WriteLine("## --- 出力結果を設定")
            ' The Perl variables are numbered from 1, so array index i becomes $luck(i+1).
            For i As Short = 0 To lastnum
                ' Backslashes and apostrophes are escaped so the text stays one Perl literal.
                sw.WriteLine("$luck" + (i + 1).ToString + " = '" + _
                (listName(i) + "<P>" + listProperty(i)).Replace("\", "\\").Replace("'", "\'") + "';")
            Next
            sw.WriteLine("## 基本設定ここまで")
            sw.WriteLine("")
            sw.WriteLine("# 乱数を発生")
            sw.WriteLine("&rand;")
            sw.WriteLine("")
            sw.WriteLine("# おみくじ")
            sw.WriteLine("if ($kind == 0) {")
            sw.WriteLine(vbTab + "&omikuji;")
            sw.WriteLine("}")
            sw.WriteLine("# URLジャンプ")
            sw.WriteLine("elsif ($kind == 1) {")
            sw.WriteLine(vbTab + "print " + Module1.DAP + "Location: $luck\n\n" + Module1.DAP + ";")
            sw.WriteLine("}")
            sw.WriteLine("# SSIモード")
            sw.WriteLine("else {")
            sw.WriteLine(vbTab + "print " + Module1.DAP + "$luck\n" + Module1.DAP + ";")
            sw.WriteLine("}")
            sw.WriteLine("exit;")
            sw.WriteLine("")
            sw.WriteLine("## --- 乱数を発生")
            sw.WriteLine("sub rand {")
            sw.WriteLine(vbTab + "srand;")
            sw.WriteLine(vbTab + "$x = rand;")
            sw.WriteLine("")
            ' The thresholds are cumulative weights. For example, weights 2, 3 and 5 give "if ($x
            ' < 2)" for $luck1, "elsif ($x < 5)" for $luck2, and else for $luck3.
            sw.WriteLine(vbTab + "# $x は 0 から " + rateTotal.ToString + " までの整数値を返します。")
            sw.WriteLine(vbTab + "$x = int($x * " + rateTotal.ToString + ");")
            sw.WriteLine("")
            Dim runningTotal As Integer
            runningTotal = 0
            sw.WriteLine(vbTab + "# 確率 " + listPercent(0).ToString + "%")
            runningTotal += listRate(0)
            sw.WriteLine("  if ($x < " + runningTotal.ToString + ") {" + vbTab + "$luck = " + Module1.DAP + "$luck1" + Module1.DAP + "; }")
            ' Only the middle entries get elsif lines. The first entry uses the if above, and the
            ' last uses the final else, which catches whatever is left.
            For i As Short = 1 To lastnum - 1
                sw.WriteLine(vbTab + "# 確率 " + listPercent(i).ToString + "%")
                runningTotal += listRate(i)
                sw.WriteLine("  elsif ($x < " + runningTotal.ToString + ") {" + vbTab + "$luck = " + Module1.DAP + "$luck" + (i + 1).ToString + Module1.DAP + "; }")
            Next
            ' With a single entry, lastnum is 0: the loop is skipped, and both the if and the else
            ' pick $luck1.
            sw.WriteLine(vbTab + "# 確率 " + listPercent(lastnum).ToString + "%")
            runningTotal += listRate(lastnum)
            sw.WriteLine("  else { $luck = " + Module1.DAP + "$luck" + (lastnum + 1).ToString + Module1.DAP + "; }")
            sw.WriteLine("}")
            sw.WriteLine("")
            sw.WriteLine("## --- おみくじHTMLを出力 ($kind=0; のとき）")
            sw.WriteLine("sub omikuji {")
            sw.WriteLine("print " + Module1.DAP + "Content-type: text/html\n\n" + Module1.DAP + ";")
            ' The header and footer go into a here-document ended by the HTML line, so they are
            ' printed as written, with $luck placed between them.
            sw.WriteLine("print <<" + Module1.DAP + "HTML" + Module1.DAP + ";")
            sw.WriteLine(Module1.Header)
            sw.WriteLine("<P><font color=" + Module1.DAP + "#FF0000" + Module1.DAP + " size=4><B>$luck</B></font>")
            sw.WriteLine(Module1.Footer)
            sw.WriteLine("HTML")
            sw.WriteLine("}")
            sw.Close()

            StatusBarPanel1.Text = "perlファイルを " + fileName + " に保存しました。"
        Else
            StatusBarPanel1.Text = "データファイルを保存しませんでした。"
        End If
    End Sub

    ''' <summary>
    ''' Builds an HTML listing of every entry with its weight out of the total and its percentage,
    ''' and opens Form3 to show it.
    ''' </summary>
    Private Sub MenuItem27_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        'HTMLで出力

        HTMLTEXT = ""

        'それっぽくする
        Dim lastnum As Short
        ' HTMLTEXT is reset first so that each call starts with a fresh listing.
        lastnum = ListBox1.Items.Count - 1
        Dim rateTotal As Integer
        For i As Short = 0 To lastnum
            rateTotal += listRate(i)
        Next
        HTMLTEXT += "一覧　※()内は<b>" + rateTotal.ToString + "中の確率</b>/<i>確率％</i><br />"
        HTMLTEXT += vbNewLine & "<br />"
        ' Each entry becomes one line in the form name(weight/percent％)・・・description, ending in a
        ' line break.
        For i As Short = 0 To lastnum
            HTMLTEXT += vbNewLine + listName(i) + "(<b>" + listRate(i).ToString + "</b>" + _
            "/" + "<i>" + listPercent(i).ToString + "％</i>)・・・" + _
            listProperty(i) + "<br />"
        Next

        '次のフォーム
        Dim Form3 As New Form3
        ' Form3 opens modally after HTMLTEXT is complete.
        Form3.ShowDialog()


    End Sub

    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        MessageBox.Show("RealPeach v0.1" + vbNewLine + vbNewLine + _
        "制作：sampleauthor／見本太郎" + vbNewLine + _
        "http://blog.example/sampleauthor/", _
        "バージョン", _
        MessageBoxButtons.OK, _
        MessageBoxIcon.Information)
    End Sub
End Class
