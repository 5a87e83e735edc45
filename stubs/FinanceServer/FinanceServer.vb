' Stand-in for the chart, quote and news servers that Form1's addresses name (chart.ashx, quote.ashx
' and rss/headline). It answers by path, from data.txt beside it, on the port of its first argument.
Public Module FinanceServer

    Public Sub Main(ByVal args() As String)
        Dim data() As String = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.txt"))
        Dim listener As New System.Net.HttpListener
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As System.Net.HttpListenerContext = listener.GetContext()
            Dim stock As String = If(context.Request.QueryString("t"), context.Request.QueryString("s"))
            Dim rows = From line In data Let f = line.Split("|"c) Where f(1) = stock Select f
            Dim closes As List(Of Double) = (From f In rows Where f(0) = "closes" From c In f.Skip(2) Select Val(c)).ToList
            Dim headlines = From f In rows Where f(0) = "headline"
            Dim body() As Byte = {}
            Select Case context.Request.Url.AbsolutePath
                Case "/chart.ashx"
                    body = Chart(stock, closes)
                    context.Response.ContentType = "image/png"
                Case "/quote.ashx"
                    If closes.Count > 1 Then
                        body = Text.Encoding.UTF8.GetBytes(Quote(stock, closes, headlines).ToString)
                        context.Response.ContentType = "text/html"
                    Else
                        context.Response.StatusCode = 404
                    End If
                Case "/rss/headline"
                    Dim rss = <rss version="2.0"><channel><title><%= stock %></title>
                                  <%= From f In headlines Select <item><title><%= f(2) %></title>
                                                                     <link>http://<%= context.Request.UserHostName %>/quote.ashx?t=<%= stock %></link>
                                                                     <description><%= f(3) %></description></item> %>
                              </channel></rss>
                    body = Text.Encoding.UTF8.GetBytes(rss.ToString)
                    context.Response.ContentType = "application/rss+xml"
                Case Else
                    context.Response.StatusCode = 404
            End Select
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    ' A line through the closes, oldest at the left; no closes, no line.
    Private Function Chart(ByVal stock As String, ByVal closes As List(Of Double)) As Byte()
        Dim bmp As New Bitmap(700, 400)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.DrawString(stock, SystemFonts.DefaultFont, Brushes.Black, 5, 5)
            If closes.Count > 1 Then
                Dim low As Double = closes.Min, span As Double = Math.Max(closes.Max - low, 0.01)
                g.DrawLines(Pens.Blue, closes.Select(Function(c, i) New PointF(10 + i * 680.0F / (closes.Count - 1), CSng(390 - (c - low) / span * 360))).ToArray)
            End If
        End Using
        Dim ms As New MemoryStream
        bmp.Save(ms, Imaging.ImageFormat.Png)
        Return ms.ToArray
    End Function

    ' The first table holds four nested tables; the third from last holds the figures.
    Private Function Quote(ByVal stock As String, ByVal closes As List(Of Double), ByVal headlines As IEnumerable(Of String())) As XElement
        Dim last As Double = closes(closes.Count - 1), before As Double = closes(closes.Count - 2)
        Return <html><body><table>
                   <tr><td><table><tr><td><%= stock %></td></tr></table></td></tr>
                   <tr><td><table>
                       <tr><td>Last close</td><td><%= last.ToString("0.00") %></td></tr>
                       <tr><td>Change</td><td><%= ((last - before) / before).ToString("0.00%") %></td></tr>
                       <tr><td>High</td><td><%= closes.Max.ToString("0.00") %></td></tr>
                       <tr><td>Low</td><td><%= closes.Min.ToString("0.00") %></td></tr>
                   </table></td></tr>
                   <tr><td><table><tr><td>Closes</td><td><%= String.Join(" ", closes) %></td></tr></table></td></tr>
                   <tr><td><table><%= From f In headlines Select <tr><td><%= f(2) %></td></tr> %></table></td></tr>
               </table></body></html>
    End Function
End Module
