' Stand-in for AxSHDocVw.AxWebBrowser, the Internet Explorer ActiveX control, which needs COM and
' Windows. It renders nothing: Navigate shows the text of the file it is pointed at, read as
' Shift JIS, so the preview can still be read.
Namespace Global.AxSHDocVw
    Public Class AxWebBrowser
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As AxHost.State

        Public Sub New()
            Me.Multiline = True
            Me.ReadOnly = True
            Me.ScrollBars = ScrollBars.Vertical
        End Sub

        Public Sub Navigate(ByVal URL As String)
            Text = System.IO.File.ReadAllText(URL, System.Text.Encoding.GetEncoding(932))
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
