<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the real Form1 through its own controls. Each test starts in a new empty working folder,
' where the code's C:\settings\... files land, and closes the forms it opened.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Runs once, before the first test instance is made. The server runs on a background thread,
    ''' so its endless GetContext loop dies with the test process instead of keeping it open.
    ''' </summary>
    Shared Sub New()
        ' The stand-in for the chart, quote and news servers; the code's addresses reach it as a proxy.
        Dim server As New Threading.Thread(Sub() FinanceServer.Main({"18111"})) With {.IsBackground = True}
        server.Start()
        ' Each WebRequest that keeps the default proxy sends its full address to this listener,
        ' which picks its answer by path alone, so the host named in the address does not matter.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:18111")
    End Sub

    Public Sub New()
        ' xUnit makes a new instance for each test, so each test gets a fresh random folder under
        ' the temp path as its current directory. Relative paths such as "." then resolve there.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName)).FullName
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied to a list first because closing a form removes it from that
        ' collection, which would change it during the loop.
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList
            form.Close()
        Next
    End Sub

    ''' <summary>
    ''' Show raises Load, so the form has finished loading before the test touches it.
    ''' </summary>
    Private Shared Function Shown() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        ' Searches the whole control tree and takes the first match. If no control has that name,
        ' Find returns an empty array and indexing it throws.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub Menu(ByVal form As Form, ByVal name As String)
        ' Items(name) looks only at the strip's top-level items. An unknown name gives Nothing,
        ' and PerformClick then throws.
        form.MainMenuStrip.Items(name).PerformClick()
    End Sub

    ' Answers the modal dialogs in turn as they open, from a Timer that ticks inside their loops.
    Private Shared Sub Answer(ByVal ParamArray answers() As Action(Of Form))
        ' Answers are used in the order given, with at most one dialog handled per tick.
        Dim queue As New Queue(Of Action(Of Form))(answers)
        ' Holds the dialog answered last, so a box that is still closing on the next tick is not
        ' given the following answer.
        Dim answered As Form = Nothing
        ' A WinForms Timer ticks through the UI message loop, which a modal dialog keeps pumping.
        ' So Answer must be set up before the click that opens the dialog, because that click does
        ' not return until the dialog closes.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).ToList.FirstOrDefault(Function(f) f.Modal AndAlso f IsNot answered)
                                   ' Ticks that come before any modal form opens do nothing, and
                                   ' the timer keeps waiting.
                                   If dialog Is Nothing Then Return
                                   answered = dialog
                                   queue.Dequeue()(dialog)
                                   If queue.Count = 0 Then timer.Stop()
                               End Sub
        timer.Start()
    End Sub

    Private Shared Sub Pick(ByVal dialog As Form, ByVal file As String)
        ' The file dialog is treated as a Form with child controls. Its editable combo box gets
        ' the absolute path, and the button captioned Open is pressed.
        dialog.Controls.OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = Path.GetFullPath(file)
        dialog.Controls.OfType(Of Button).First(Function(button) button.Text = "Open").PerformClick()
    End Sub

    ' Closes a message box and returns its text.
    Private Shared Function Dismiss(ByVal box As Form) As String
        ' Reads the text by reflection from a private instance field named msgbox_text on the
        ' box's type. If that field is absent, GetField gives Nothing and this line throws.
        Dismiss = box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
        ' Presses whichever button comes first, which closes the box whatever that button is.
        box.Controls.OfType(Of Button).First.PerformClick()
    End Function

    <Fact>
    Public Sub StartRunsLoadToItsEndAndUsEnablesScrolling()
        Dim form As Form1 = Shown()
        ' A Silver TransparencyKey is taken as the sign that Load ran to its end.
        Assert.Equal(Color.Silver, form.TransparencyKey)
        Dim us As RadioButton = Find(Of RadioButton)(form, "RadioButton1")
        ' Button3 is first disabled by hand, so only the CheckedChanged handler of RadioButton1
        ' can turn it back on.
        Find(Of Button)(form, "Button3").Enabled = False
        us.Checked = False
        us.Checked = True
        Assert.True(Find(Of Button)(form, "Button3").Enabled)
    End Sub

    <Fact>
    Public Sub NewWindowOpensASecondForm1()
        Menu(Shown(), "NewWindowToolStripMenuItem")
        ' The count includes the first Form1, so 2 means the menu opened exactly one more.
        Assert.Equal(2, Application.OpenForms.OfType(Of Form1).Count)
    End Sub

    <Fact>
    Public Sub AddToWatchlistAppendsTheSymbol()
        Dim form As Form1 = Shown()
        Find(Of TextBox)(form, "TextBox3").Text = "tech"
        For Each stock As String In {"AAPL", "MSFT"}
            Find(Of TextBox)(form, "TextBox1").Text = stock
            Find(Of Button)(form, "Button4").PerformClick()
        Next
        ' Two clicks on a new list give CR LF AAPL CR LF MSFT, in a file named after TextBox3 plus
        ' .stxt.
        Assert.Equal(vbCrLf & "AAPL" & vbCrLf & "MSFT", File.ReadAllText("C:\settings\tech.stxt"))
        ' A slash in the name makes the write fail. The test expects a message box whose text
        ' names b.stxt.
        Find(Of TextBox)(form, "TextBox3").Text = "a/b"
        Dim message As String = Nothing
        Answer(Sub(box) message = Dismiss(box))
        Find(Of Button)(form, "Button4").PerformClick()
        Assert.Contains("b.stxt", message)
    End Sub

    <Fact>
    Public Sub MakeWatchlistWritesTheListOnlyWithAName()
        Menu(Shown(), "MakeWatchlistToolStripMenuItem")
        Dim maker As Form2 = Application.OpenForms.OfType(Of Form2).Single
        ' The blank middle line is dropped by Form2's Trim check, so the file holds only the two
        ' symbols.
        Find(Of TextBox)(maker, "TextBox2").Text = "AAPL" & vbCrLf & vbCrLf & "MSFT"
        Find(Of Button)(maker, "Button1").PerformClick()
        ' With TextBox1 empty, Button1 writes nothing, so the fresh working folder must still be
        ' empty.
        Assert.Empty(Directory.GetFileSystemEntries("."))
        Find(Of TextBox)(maker, "TextBox1").Text = "tech"
        Find(Of Button)(maker, "Button1").PerformClick()
        Assert.Equal(vbCrLf & "AAPL" & vbCrLf & "MSFT", File.ReadAllText("C:\settings\tech.stxt"))
        ' Form2 closes itself after a successful write, so it is no longer visible.
        Assert.False(maker.Visible)
    End Sub

    <Fact>
    Public Sub OpenPositionAndStartGoToTheSavedPlace()
        Dim form As Form1 = Shown()
        form.Location = New Point(120, 80)
        Menu(form, "OpenPositionToolStripMenuItem")
        ' Before any save, Open position leaves the form where it is.
        Assert.Equal(New Point(120, 80), form.Location)
        Menu(form, "SavePositionToolStripMenuItem")
        form.Location = New Point(300, 200)
        Menu(form, "OpenPositionToolStripMenuItem")
        Assert.Equal(New Point(120, 80), form.Location)
        ' A newly shown Form1 is expected to start at the saved place as well.
        Assert.Equal(New Point(120, 80), Shown().Location)
    End Sub

    <Fact>
    Public Sub LoadChartShowsTheSymbolsChartAndNothingWithoutOne()
        Dim form As Form1 = Shown()
        Dim chart As PictureBox = Find(Of PictureBox)(form, "PictureBox1")
        Find(Of Button)(form, "Button1").PerformClick()
        ' With no symbol entered, no chart is loaded.
        Assert.Null(chart.Image)
        Find(Of TextBox)(form, "TextBox1").Text = "AAPL"
        Find(Of Button)(form, "Button1").PerformClick()
        ' With AAPL, the image is expected to be the 700 by 400 PNG that the stub server draws.
        Assert.Equal(New Size(700, 400), chart.Image.Size)
    End Sub

    <Fact>
    Public Sub OpenWatchlistBrowsesTheListWithinItsBounds()
        ' Writes the watchlist in the app's own layout, leading CR LF included, before Form1
        ' loads.
        File.WriteAllText("C:\settings\tech.stxt", vbCrLf & "AAPL" & vbCrLf & "MSFT" & vbCrLf & "GOOG")
        Dim form As Form1 = Shown()
        Answer(Sub(dialog) Pick(dialog, "C:\settings\tech.stxt"))
        Menu(form, "OpenWatchlistToolStripMenuItem")
        Dim label As Label = Find(Of Label)(form, "Label1"), news As TextBox = Find(Of TextBox)(form, "TextBox4")
        ' The label shows position/count and starts at the first symbol.
        Assert.Equal("1/3", label.Text)
        ' Each headline is expected on its own line, ending in CR LF, from the stub's rss/headline
        ' answer for AAPL.
        Assert.Equal("Apple adds two subscription tiers to its services bundle." & vbCrLf &
                     "Component makers see higher orders ahead of the holiday quarter." & vbCrLf, news.Text)
        Find(Of Button)(form, "Button3").PerformClick()
        Assert.Equal("2/3", label.Text)
        Assert.StartsWith("Microsoft's cloud unit", news.Text)
        Find(Of Button)(form, "Button3").PerformClick()
        Assert.Equal("3/3", label.Text)
        ' Pressing Next at the last symbol stays at 3/3.
        Find(Of Button)(form, "Button3").PerformClick()
        Assert.Equal("3/3", label.Text)
        ' Back steps down to 1/3, and one more Back stays there.
        For Each expected As String In {"2/3", "1/3", "1/3"}
            Find(Of Button)(form, "Button2").PerformClick()
            Assert.Equal(expected, label.Text)
        Next
    End Sub

    <Fact>
    Public Sub OpenWatchlistOfOneSymbolAsksForOneMore()
        File.WriteAllText("C:\settings\one.stxt", vbCrLf & "AAPL")
        Dim form As Form1 = Shown()
        Dim message As String = Nothing
        ' Two dialogs are answered in turn: first the file dialog, then the message box that a
        ' one-symbol list brings up.
        Answer(Sub(dialog) Pick(dialog, "C:\settings\one.stxt"),
               Sub(box) message = Dismiss(box))
        Menu(form, "OpenWatchlistToolStripMenuItem")
        Assert.Equal("Please add one more stocks to the watchlist.", message)
        ' When the list is refused, no chart is loaded.
        Assert.Null(Find(Of PictureBox)(form, "PictureBox1").Image)
    End Sub
End Class
