Public Class Form2

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Same layout as Button4 in Form1 appends: each symbol preceded by vbCrLf.
        If TextBox1.Text <> "" Then
            Dim wholestock As String = ""
            For Each stock As String In TextBox2.Lines
                If stock.Trim <> "" Then wholestock &= vbCrLf & stock
            Next
            System.IO.Directory.CreateDirectory("C:\settings") 'create settings directory
            System.IO.File.WriteAllText("C:\settings\" & TextBox1.Text & ".stxt", wholestock)
            Me.Close()
        End If
    End Sub
End Class
