Imports Xunit
Imports hscs1.My

' Run from the folder of hscs1.exe, where its data file and arabic.html lie. Each test works the
' forms on its own thread, as the program does, and closes them at its end.
Public Class FormsTests

    ''' <summary>
    ''' Showing Form1 first runs Form1_Load, so the kitab data is loaded before the job uses any
    ''' form.
    ''' </summary>
    Private Sub Run(job As Action)
        Try
            MyProject.Forms.Form1.Show()
            job()
        Finally
            ' The open forms are copied to an array first, because each Close removes a form from
            ' the collection being walked.
            For Each open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                open.Close()
            Next
        End Try
    End Sub

    ' Clicks the button, closes the message box that it shows and gives back the box's caption.
    Private Function MessageOf(button As Button) As String
        Dim caption As String = Nothing
        ' PerformClick does not return while the message box is up, but the box runs its own
        ' message loop, so the timer still ticks every 100 ms, finds the modal form, keeps its
        ' caption and closes it. If no box appears, the result is Nothing.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(open) open.Modal)
                                   If box IsNot Nothing Then caption = box.Text : box.Close()
                               End Sub
        timer.Start()
        button.PerformClick()
        ' Disposing the timer stops it, so it cannot close a modal form in a later step.
        timer.Dispose()
        Return caption
    End Function

    <Fact>
    Public Sub SearchListsTheHadithsThatHoldTheWord()
        Run(Sub()
                Dim main = MyProject.Forms.Form1
                main.TextBox1.Text = "خيرا"
                main.Button1.PerformClick()
                ' Only the id before the first space is compared, so the check holds whatever the
                ' hadith text is; the search expects ids 4 and 6 in that order.
                Assert.Equal({"4", "6"}, main.ListBox1.Items.Cast(Of String).Select(Function(line) line.Split(" "c)(0)))
                main.TextBox1.Text = "الصلاة"
                main.Button1.PerformClick()
                Assert.Empty(main.ListBox1.Items)
            End Sub)
    End Sub

    <Fact>
    Public Sub HadithViewShowsTheChosenHadithStepsAndJumpsByKitab()
        Run(Sub()
                Dim main = MyProject.Forms.Form1
                main.TextBox1.Text = "خيرا"
                main.Button1.PerformClick()
                ' Selecting the first line sets HadithFocus to "4" through Form1's handler, and
                ' the view then opens on that hadith.
                main.ListBox1.SelectedIndex = 0
                main.Button2.PerformClick()
                Dim view = MyProject.Forms.Form3
                Assert.True(view.Visible)
                Assert.Equal("من يرد الله به خيرا يفقهه في الدين", view.TextBox1.Text)
                ' The label counts a hadith's position inside its kitab, so hadith 4 shows as 1.
                Assert.Equal("Hadith ID 1 of كتاب العلم", view.Label2.Text)
                view.Button2.PerformClick()
                Assert.Equal("Hadith ID 2 of كتاب العلم", view.Label2.Text)
                ' Button2 steps forward and Button1 steps back, so one of each returns to hadith
                ' 4.
                view.Button1.PerformClick()
                Assert.Equal("4", main.HadithFocus)
                view.ComboBox1.SelectedIndex = 3
                Assert.Equal("6", main.HadithFocus)
                Assert.Equal("Hadith ID 1 of كتاب الأدب", view.Label2.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub HadithViewStopsWithAMessageAtBothEnds()
        Run(Sub()
                Dim main = MyProject.Forms.Form1
                ' With no search run, HadithFocus is still "", and the view starts at hadith 1.
                main.Button2.PerformClick()
                Dim view = MyProject.Forms.Form3
                Assert.Equal("Hadith ID 1 of كتاب الإيمان", view.Label2.Text)
                ' Stepping back from the first hadith only shows the message and leaves the focus
                ' at 1.
                Assert.Equal("Hadith View", MessageOf(view.Button1))
                Assert.Equal("1", main.HadithFocus)
                view.ComboBox1.SelectedIndex = 3
                view.Button2.PerformClick()
                ' Stepping past the last hadith, 7, likewise shows the message and keeps 7.
                Assert.Equal("Hadith View", MessageOf(view.Button2))
                Assert.Equal("7", main.HadithFocus)
                Assert.Equal("Hadith ID 2 of كتاب الأدب", view.Label2.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ArabicAssistantOpensAndItsPageHoldsTheFieldThatItReads()
        Run(Sub()
                MyProject.Forms.Form1.Button3.PerformClick()
                Assert.True(MyProject.Forms.formOSArabic.Visible)
            End Sub)
        ' The page is read from the working folder after Run has closed the forms.
        Dim page As String = IO.File.ReadAllText("arabic.html")
        Assert.Contains("id=""OutText2""", page)
    End Sub
End Class
