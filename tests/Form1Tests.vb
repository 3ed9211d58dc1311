''' <summary>
''' The jobs of the main window, each driven through Form1 as a user drives it.
''' </summary>
Public Class Form1Tests
    Private Shared ReadOnly dir As String = Module1.GetAppPath()
    Private Shared ReadOnly sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    ''' <summary>Creates and shows Form1 as Main does; fresh removes the settings files first.</summary>
    Private Shared Function Start(Optional ByVal fresh As Boolean = True) As Form1
        If fresh Then
            File.Delete(Module1.fileName)
            File.Delete(Module1.rprFileName)
        End If
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub StartWritesDefaultSettingsThenReadsThemBack()
        Ui.Run(Sub()
                   Dim f As Form1 = Start()
                   Assert.Equal("設定にて基本設定を行ってください。", f.StatusBarPanel1.Text)
                   f.Close()
                   Assert.Equal({Module1.filecheck, Module1.initialPass, Module1.filecheck, Module1.initialHeader,
                                 Module1.filecheck, Module1.initialFooter, Module1.filecheck},
                                File.ReadAllLines(dir + "/set.orz", sjis))
                   Assert.Equal({Module1.filecheck, "False", Module1.filecheck}, File.ReadAllLines(Module1.rprFileName, sjis))
                   f = Start(False)
                   Assert.Equal("設定ファイルを正常に読み出しました。", f.StatusBarPanel1.Text)
                   Assert.Equal(Module1.initialHeader, Module1.Header)
                   Assert.Contains("ここにプレビューが表示されます。", f.AxWebBrowser1.Text)
                   f.Close()
               End Sub)
    End Sub
End Class
