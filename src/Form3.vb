''' <summary>
''' Shows the HTML list that Form1 built in Module1.HTMLTEXT, to be selected and copied.
''' </summary>
Public Class Form3

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Module1.HTMLTEXT
    End Sub
End Class
