Imports System.IO

''' <summary>
''' Past releases: lists each category's yyyyMMdd folders under DataFolderP and shows the chosen
''' one in Form1 as a category button shows the latest.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        For Each category In Directory.GetDirectories(DataFolderP)
            Dim name As String = Path.GetFileName(category)
            If name = "Master" Or name = "temp" Then Continue For
            For Each release In Directory.GetDirectories(category)
                ListBox1.Items.Add(name & "\" & Path.GetFileName(release))
            Next
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        Dim chosen() As String = ListBox1.SelectedItem.ToString.Split("\"c)
        DF = chosen(1)
        Dim release As String = DataFolderP & "\" & chosen(0) & "\" & DF
        Form1.WebBrowser1.Navigate(release & "\Text\qa.html")
        Form1.MokujiTreeView(release & "\mokuji.txt", DF, chosen(0))
        Me.Close()
    End Sub
End Class
