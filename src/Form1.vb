' Lets the user look up stock symbols, one typed in or stepping through a saved watchlist file,
' and shows a chart image, a quote page and news headlines for each. Watchlists are plain text
' files of symbols separated by CRLF, appended one symbol at a time by Button4 and read whole by
' the Open Watchlist menu. The fields open, stockindex and countopen hold the loaded list and the
' current position; Button2 and Button3 move through it and call stockbrowse. The window position
' is saved to a small settings file and read back when the form loads.
Imports System.IO
Imports System.Xml
Public Class Form1



    Private Sub NewWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewWindowToolStripMenuItem.Click
        ' Each new window is a separate Form1 with its own watchlist and position fields.
        Dim newwindow As New Form1
        newwindow.Show()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim wc As New System.Net.WebClient
        Dim bytes As Byte() = Nothing
        'download chart image to byte array
        'convert byte array to memory stream
        'load memory stream to image
        If TextBox1.Text <> "" Then

            ' An empty symbol skips the download entirely; any other text is placed in the query
            ' string unchanged.
            bytes = wc.DownloadData("http://finviz.com/chart.ashx?t=" & TextBox1.Text & "&ty=c&ta=1&p=d&s=l")
            Dim ms As New MemoryStream(bytes)
            PictureBox1.Image = Image.FromStream(ms)


        End If
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        'take all the table html information and tables inside tables
        Dim currentstock As String
        ' Takes the tables nested inside the page's first table and reads the third from the end,
        ' so the page needs at least three nested tables for the index Count - 3 to exist.
        currentstock = WebBrowser1.Document.GetElementsByTagName("table")(0).GetElementsByTagName("table")(WebBrowser1.Document.GetElementsByTagName("table")(0).GetElementsByTagName("table").Count - 3).InnerText

        TextBox2.Text = currentstock
    End Sub

    Private Sub SavePositionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SavePositionToolStripMenuItem.Click
        Try
            File.Delete("C:\settings\settings.ini")
        Catch ex As Exception
        End Try


        System.IO.Directory.CreateDirectory("C:\settings") 'create settings directory
        ' The file holds three CRLF-terminated lines: a "Position" header, then X, then Y.
        Dim stream As New System.IO.FileStream("C:\settings\settings.ini", FileMode.Create)
        Dim sw As New System.IO.StreamWriter(stream)
        sw.NewLine = vbCrLf
        sw.WriteLine("Position")
        sw.WriteLine(Me.Location.X)
        sw.WriteLine(Me.Location.Y)
        sw.Close()
        stream.Close()
    End Sub

    Private Sub OpenPositionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenPositionToolStripMenuItem.Click
        Try
            Dim reader As New StreamReader("C:\settings\settings.ini")
            Dim setdat As String = reader.ReadToEnd
            reader.Close()
            ' Piece 0 is the header, so pieces 1 and 2 are converted from text to X and Y; a
            ' missing file or unreadable values lands in the empty Catch, and the window keeps its
            ' current location.
            Dim dat() As String = setdat.Split(vbCrLf)
            Me.Location = New Point(dat(1), dat(2))
        Catch ex As Exception

        End Try
    End Sub

    Sub loadposition()
        Try
            ' Same parsing as the Open Position menu, run from Form1_Load so a saved position is
            ' applied at startup.
            Dim reader As New StreamReader("C:\settings\settings.ini")
            Dim setdat As String = reader.ReadToEnd
            reader.Close()
            Dim dat() As String = setdat.Split(vbCrLf)
            Me.Location = New Point(dat(1), dat(2))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadposition()
        ' Pixels drawn in Silver become see-through.
        Me.TransparencyKey = Color.Silver
        Glass.SetGlass(Me)
    End Sub

    Private Sub MakeWatchlistToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeWatchlistToolStripMenuItem.Click
        Form2.Show()
    End Sub
    'open file

    Private open() As String
    ''' <summary>
    ''' stockindex is the zero-based position in open; Label1 shows it one-based against countopen.
    ''' </summary>
    Private stockindex As Integer = 0
    Private countopen As Integer

    Private Sub OpenWatchlistToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenWatchlistToolStripMenuItem.Click
        OpenFileDialog1.InitialDirectory = "C:\settings"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim filename As String
        Dim wholestock As String
        filename = OpenFileDialog1.FileName
        Dim stream As New System.IO.FileStream(filename, FileMode.Open)
        Dim reader As New StreamReader(stream)
        wholestock = reader.ReadToEnd
        reader.Close()
        stream.Close()

        stockindex = 0
        open = Nothing
        ' Splitting on the full CRLF string with empty entries removed drops the separator each
        ' Button4 save puts at the front; "\r\nAAPL\r\nMSFT" gives {"AAPL", "MSFT"} and Label1
        ' shows "1/2".
        open = wholestock.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)

        countopen = open.Count


        Label1.Text = (stockindex + 1) & "/" & countopen
        ' For an empty file this passes Nothing, and stockbrowse only shows its message.
        stockbrowse(open.FirstOrDefault)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' stockindex stays between 0 and open.Count - 1. Button2 keeps the lower bound.
        If open IsNot Nothing AndAlso stockindex < open.Count - 1 Then
            stockindex += 1
            stockbrowse(open(stockindex))
            Label1.Text = (stockindex + 1) & "/" & countopen

        End If

    End Sub

    Sub stockbrowse(ByVal stock As String)
        ' Files written by Button4 begin with a separator; the empty entries are dropped when the
        ' list is opened, so a list holding one symbol has one entry, and one with none has none.
        If open.Count < 2 Then
            MsgBox("Please add one more stocks to the watchlist.")

        Else


            Dim wc As New System.Net.WebClient
            Dim bytes As Byte() = Nothing
            'download chart image to byte array
            'convert byte array to memory stream
            'load memory stream to image

            bytes = wc.DownloadData("http://finviz.com/chart.ashx?t=" & stock & "&ty=c&ta=1&p=d&s=l")
            Dim ms As New MemoryStream(bytes)
            PictureBox1.Image = Image.FromStream(ms)
            ' Navigation finishes later in WebBrowser1_DocumentCompleted, which fills TextBox2
            ' from the loaded page.
            WebBrowser1.Navigate("http://finviz.com/quote.ashx?t=" & stock)

            TextBox4.Text = ReadRSS("http://finance.yahoo.com/rss/headline?s=" & stock)
        End If


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Keeps the lower bound; when no list is loaded stockindex is 0, so open is never indexed.
        If stockindex > 0 Then
            stockindex -= 1
            stockbrowse(open(stockindex))
            Label1.Text = (stockindex + 1) & "/" & countopen


        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
Next1:
        Try
            ' The file name comes from TextBox3 with the .stxt extension; OpenOrCreate keeps any
            ' symbols already saved.
            Dim stream As New System.IO.FileStream("C:\settings\" & TextBox3.Text & ".stxt", FileMode.OpenOrCreate)
            Dim sw As New System.IO.StreamWriter(stream)
            Dim reader As New StreamReader(stream)
            Dim existing As String = reader.ReadToEnd
            ' The reader and writer share one stream, so it is rewound and the whole text is
            ' rewritten from the start; the new text is the old text plus a separator and symbol,
            ' so it fully covers the old bytes. Starting from an empty file, saving AAPL then MSFT
            ' gives "\r\nAAPL\r\nMSFT".
            stream.Position = 0
            sw.Write(existing & vbCrLf & TextBox1.Text)
            sw.Close()
            stream.Close()
            reader.Close()
        Catch ex As Exception
            ' A failure while the folder is missing is retried once after creating it; any other
            ' failure is shown.
            If System.IO.Directory.Exists("C:\settings") Then
                MsgBox(ex.Message)
                Exit Sub
            End If
            System.IO.Directory.CreateDirectory("C:\settings")
            GoTo Next1
        End Try

    End Sub
    'MAKE A SMALL RSS FEEDER

    Private Function ReadRSS(ByVal URL As String) As String
        Dim fnl As String
        Dim title, link, desc As String
        Dim request As System.Net.WebRequest
        Dim response As System.Net.WebResponse
        Dim rssDoc As System.Xml.XmlDocument
        Dim rssItems As System.Xml.XmlNodeList
        Dim rssDetail As Xml.XmlNode
        request = System.Net.WebRequest.Create(URL)
        response = request.GetResponse()
        Dim rssStream As System.IO.Stream = response.GetResponseStream
        rssDoc = New System.Xml.XmlDocument
        ' With no resolver, the feed's external references such as DTDs are not fetched while
        ' loading.
        rssDoc.XmlResolver = Nothing
        rssDoc.Load(rssStream)
        response.Close()
        ' Only item elements directly under rss/channel are read.
        rssItems = rssDoc.SelectNodes("rss/channel/item")
        Dim y As Integer

        title = ""
        link = ""
        desc = ""
        ' fnl starts as Nothing, so a feed with no items returns Nothing and TextBox4 is left
        ' empty.
        fnl = Nothing
        For y = 0 To rssItems.Count - 1
            rssDetail = rssItems.Item(y).SelectSingleNode("title")
            If rssDetail IsNot Nothing Then
                title = rssDetail.InnerText
            Else
                title = ""
            End If


            rssDetail = rssItems.Item(y).SelectSingleNode("link")
            If rssDetail IsNot Nothing Then
                link = rssDetail.InnerText
            Else
                link = ""
            End If


            rssDetail = rssItems.Item(y).SelectSingleNode("description")
            If rssDetail IsNot Nothing Then
                desc = rssDetail.InnerText
                ' Each description is followed by CRLF so the headlines show on separate lines.
                desc = desc & vbCrLf
            Else
                ' An item with no description adds nothing to the result.
                desc = ""
            End If
            fnl += desc
        Next y
        ReadRSS = fnl

    End Function

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Turns off the previous and next buttons; RadioButton1 turns them back on.
        Button2.Enabled = False
        Button3.Enabled = False




    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Button2.Enabled = True
        Button3.Enabled = True
    End Sub
End Class
