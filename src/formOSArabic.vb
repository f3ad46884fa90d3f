''' <summary>
''' Loads arabic.html from the application folder into a browser control and focuses its OutText2
''' element once the page is ready. Button1 copies that element's value into Form1.TextBox1, closes
''' this form, then clicks Form1.Button1.
''' </summary>
Public Class formOSArabic


    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        WebBrowser1.Document.GetElementById("OutText2").Focus()

    End Sub

    Private Sub formOSArabic_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\arabic.html")
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim outText As HtmlElement = WebBrowser1.Document.GetElementById("OutText2")
        Form1.TextBox1.Text = outText.GetAttribute("value")
        Me.Close()
        Form1.Button1.PerformClick()


    End Sub
End Class
