Imports Xunit
Imports hscs1.My

' Run from the folder of hscs1.exe, where its data file and arabic.html lie. Each test works the
' forms on its own thread, as the program does, and closes them at its end.
Public Class FormsTests

    Private Sub Run(job As Action)
        Try
            MyProject.Forms.Form1.Show()
            job()
        Finally
            For Each open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                open.Close()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub SearchListsTheHadithsThatHoldTheWord()
        Run(Sub()
                Dim main = MyProject.Forms.Form1
                main.TextBox1.Text = "خيرا"
                main.Button1.PerformClick()
                Assert.Equal({"4", "6"}, main.ListBox1.Items.Cast(Of String).Select(Function(line) line.Split(" "c)(0)))
                main.TextBox1.Text = "الصلاة"
                main.Button1.PerformClick()
                Assert.Empty(main.ListBox1.Items)
            End Sub)
    End Sub
End Class
