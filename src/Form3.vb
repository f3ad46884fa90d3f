' Shows one record of the hadith_masteru table at a time, with previous and next buttons and a
' kitab drop-down. All three move a shared position, Form1.HadithFocus, and then call CallHadith.
' CallHadith opens the connection, reads the row for that id, fills the text box and label, and
' closes the connection again. Form1 supplies the kitab list, the book names, each kitab's first
' id and the total count.
Imports System.Data.OleDb
Public Class Form3

    Private provider As String
    Private dataFile As String
    Private connString As String

    ''' <summary>
    ''' A single connection is shared by every call. CallHadith opens and closes it each time, so it
    ''' must be closed before the next call.
    ''' </summary>
    Public myConnection As OleDbConnection = New OleDbConnection()
    Public dr As OleDbDataReader
    Public dr2 As OleDbDataReader

    Private Sub CallHadith()

        Dim sqlQuery As String
        Dim dbCommand As OleDbCommand
        Dim ReadFocus As Integer

        provider = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source ="
        dataFile = "Database03.mdb;Persist Security Info=True;Jet OLEDB:Database Password=<DATABASE_PASSWORD>;"
        connString = provider & dataFile
        myConnection.ConnectionString = connString
        myConnection.Open()

        TextBox1.Clear()

        ' If no position is set yet, start at 1 and store it. The button handlers then compare
        ' against a number rather than an empty value.
        If Form1.HadithFocus = "" Then
            ReadFocus = 1
            Form1.HadithFocus = ReadFocus.ToString

        Else
            ReadFocus = Form1.HadithFocus
        End If

        sqlQuery = "SELECT * FROM hadith_masteru WHERE (id = " & ReadFocus & ") order by bid asc, hid asc"
        dbCommand = New OleDbCommand(sqlQuery, myConnection)
        dr = dbCommand.ExecuteReader()

        ' If several rows match, the last one read stays visible. If none match, the text box
        ' stays empty and the label keeps its old text.
        While dr.Read()
            TextBox1.Text = dr("htext").ToString

            Label2.Text = "Hadith ID " & dr("hid").ToString & " of " & Form1.Kitabx(dr("bid"))
        End While

        myConnection.Close()

    End Sub

    Private Sub Form3_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Form1.LoadKitab(ComboBox1, True, "Select kitab")

        ' The handler ignores index 0, so the first record is loaded by the explicit CallHadith
        ' call below.
        ComboBox1.SelectedIndex = 0
        CallHadith()

    End Sub


    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If Form1.HadithFocus > 1 Then
            Form1.HadithFocus = Form1.HadithFocus - 1
            CallHadith()

        Else
            MsgBox("You are viewing the first hadith. Click next for the next hadith.", MsgBoxStyle.Information, "Hadith View")

        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If Form1.HadithFocus < Form1.totalHadith Then
            Form1.HadithFocus = Form1.HadithFocus + 1
            CallHadith()

        Else
            MsgBox("You have reach to the last record number of hadith.", MsgBoxStyle.Information, "Hadith View")

        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Index 0 is the "Select kitab" prompt, so FirstID is read one lower. For example,
        ' selecting index 3 reads FirstID(2).
        If ComboBox1.SelectedIndex > 0 Then

            Form1.HadithFocus = Form1.FirstID(ComboBox1.SelectedIndex - 1)
            CallHadith()
        End If


    End Sub
End Class
