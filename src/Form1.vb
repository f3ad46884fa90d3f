Imports System.Data.OleDb
Public Class Form1

    ' The id of the hadith chosen in the search, as text; "" until one is chosen.
    Public HadithFocus As String = ""
    ''' <summary>
    ''' Filled once in Form1_Load from COUNT(*) over hadith_masteru, so it counts every hadith row,
    ''' including any whose bid has no kitab_masteru row.
    ''' </summary>
    Public totalHadith As Integer
    ' The kitab names by bid, and the first hadith id of each kitab in the same order.
    Public Kitabx As New SortedDictionary(Of Integer, String)
    ''' <summary>
    ''' The INNER JOIN in Form1_Load leaves out kitabs that have no hadith, so such a kitab is in
    ''' neither collection, and position i of FirstID pairs with the i-th value of Kitabx.
    ''' </summary>
    Public FirstID As New List(Of Integer)

    ''' <summary>
    ''' This one connection is shared by every handler, and each handler opens it and closes it
    ''' around its own queries.
    ''' </summary>
    Public myConnection As OleDbConnection = New OleDbConnection()

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim dr As OleDbDataReader

        myConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source =Database03.mdb;Persist Security Info=True;Jet OLEDB:Database Password=<DATABASE_PASSWORD>;"
        myConnection.Open()

        dr = New OleDbCommand("SELECT k.bid, k.kitab, MIN(h.id) AS firstid FROM kitab_masteru AS k INNER JOIN hadith_masteru AS h ON h.bid = k.bid GROUP BY k.bid, k.kitab ORDER BY k.bid", myConnection).ExecuteReader()
        While dr.Read()
            Kitabx(dr("bid")) = dr("kitab").ToString
            FirstID.Add(dr("firstid"))
        End While

        dr = New OleDbCommand("SELECT COUNT(*) AS total FROM hadith_masteru", myConnection).ExecuteReader()
        dr.Read()
        totalHadith = dr("total")

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Names go in ascending bid order, which is the order of FirstID. With prompt True, text takes
    ''' index 0 and each kitab sits one index past its FirstID position; with prompt False the
    ''' indexes are equal.
    ''' </summary>
    Public Sub LoadKitab(box As ComboBox, prompt As Boolean, text As String)
        box.Items.Clear()
        If prompt Then box.Items.Add(text)
        For Each kitab As String In Kitabx.Values
            box.Items.Add(kitab)
        Next
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim dbCommand As OleDbCommand
        Dim dr As OleDbDataReader

        ListBox1.Items.Clear()
        myConnection.Open()

        dbCommand = New OleDbCommand("SELECT id, htext FROM hadith_masteru WHERE htext LIKE @word ORDER BY id", myConnection)
        ' Wrapping the text in % matches it anywhere in htext, so "abc" becomes "%abc%". An empty
        ' box gives "%%", which lists every hadith.
        dbCommand.Parameters.AddWithValue("@word", "%" & TextBox1.Text & "%")
        dr = dbCommand.ExecuteReader()
        While dr.Read()
            ' The two spaces after the id let the selection handler take the id back as the part
            ' before the first space.
            ListBox1.Items.Add(dr("id") & "  " & dr("htext"))
        End While

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' For example, "4  text" splits into "4", "" and the rest, so item 0 is "4".
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Each line starts with the hadith's id.
        If ListBox1.SelectedIndex >= 0 Then HadithFocus = ListBox1.Text.Split(" "c)(0)
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' The main form stays open behind the view.
        Form3.Show()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        formOSArabic.Show()
    End Sub
End Class
