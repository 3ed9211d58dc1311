''' <summary>
''' Edits the header (Module1.useTextArea True) or the footer (False). OK stores the text back and
''' sets Module1.doneTextArea; Cancel or closing the window keeps the old text.
''' </summary>
Public Class Form2

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Module1.doneTextArea = False
        If Module1.useTextArea Then
            Me.Text = "ヘッダーの編集"
            TextBox1.Text = Module1.Header
        Else
            Me.Text = "フッターの編集"
            TextBox1.Text = Module1.Footer
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Module1.useTextArea Then
            Module1.Header = TextBox1.Text
        Else
            Module1.Footer = TextBox1.Text
        End If
        Module1.doneTextArea = True
    End Sub
End Class
