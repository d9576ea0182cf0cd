Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' The Web Forms pages over HTTP from the web host that web/start runs on 127.0.0.1:8080.
''' </summary>
Public Class WebTests

    ''' <summary>
    ''' Four levels above the test binaries' folder; the page counter's XML file is read under it,
    ''' so the tests rely on that folder layout.
    ''' </summary>
    Private Shared ReadOnly SitesFolder As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))

    <Fact>
    Public Sub PageCounterCountsEachRequestAndKeepsTheNextInItsFile()
        ' Three visits, each a new WebPage with its own cookies; the count is the number in the
        ' first bold tag with separators removed, so "1,204" gives 1204.
        Dim counts = Enumerable.Range(0, 3).Select(Function(i)
                                                       Dim page As New WebPage("/pagecounterhost/PageCounterHost.aspx")
                                                       Return CInt(Regex.Match(page.Html, "<B>([\d,]+)</B>").Groups(1).Value.Replace(",", ""))
                                                   End Function).ToList()
        ' Each visit must count one above the previous, and the file must already hold the next
        ' hit: the last count shown plus one.
        Assert.Equal({counts(0) + 1, counts(0) + 2}, counts.Skip(1))
        Dim xml = IO.File.ReadAllText(IO.Path.Combine(SitesFolder, "019_PagecounterHost/src/pagecounter.xml"))
        Assert.Contains("<Hits>" & (counts(2) + 1) & "</Hits>", xml)
    End Sub

    <Fact>
    Public Sub PageCounterKeepsEveryHitOfRequestsThatComeTogether()
        ' Reads the current total straight from the counter's XML file.
        Dim hits = Function() CInt(Regex.Match(IO.File.ReadAllText(IO.Path.Combine(SitesFolder, "019_PagecounterHost/src/pagecounter.xml")), "<Hits>(\d+)</Hits>").Groups(1).Value)
        Dim visit = Function() New WebPage("/pagecounterhost/PageCounterHost.aspx")
        visit.Invoke()
        Dim before = hits()
        ' Twenty requests run at the same time; the file must end exactly twenty higher, so a lost
        ' update between concurrent hits fails the test.
        Task.WaitAll(Enumerable.Range(0, 20).Select(Function(i) Task.Run(visit)).ToArray())
        Assert.Equal(before + 20, hits())
    End Sub

    <Fact>
    Public Sub WebBiorhythmDrawsTheChartForTheChosenBirthDate()
        Dim page As New WebPage("/webbiorhythm/WebForm1.aspx")
        ' The year drop-down is posted as the event target with 1980 chosen; the expected birth
        ' date is today's month and day in 1980.
        page.PostBack("__EVENTTARGET", "DropDownList1", "DropDownList1", "1980")
        Dim born As New Date(1980, Today.Month, Math.Min(Today.Day, Date.DaysInMonth(1980, Today.Month)))
        Assert.Contains("1980", page.TextOf("Calendar1"))
        Assert.Contains(born.ToString("MMMM"), page.TextOf("Calendar1"))

        ' Posting the button's name with its caption is how a browser sends a clicked submit
        ' button.
        page.PostBack("Button1", "Show biorhythm")
        Assert.Equal("Biorhythm for " & born.ToLongDateString(), page.TextOf("Label1"))
        ' The text box must end with the whole number of days from that date to today.
        Assert.EndsWith("You have lived " & (Today - born).Days & " days", page.TextOf("TextBox1"))
        Dim src = Regex.Match(page.Html, "<img id=""Image1"" src=""([^""]+)""").Groups(1).Value
        ' The image path uses backslashes, so they are turned into slashes before the chart is
        ' downloaded from the host.
        Assert.StartsWith("\WebBiorhythm\Images\", src)
        Using client As New WebClient(), chart = New Bitmap(New IO.MemoryStream(client.DownloadData(WebPage.Host & src.Replace("\", "/"))))
            Assert.Equal(New Size(300, 175), chart.Size)
            ' Inside the chart's box, below the lowest point a curve can reach.
            Assert.Equal(Color.Bisque.ToArgb(), chart.GetPixel(100, 133).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub WebBiorhythmDrawsNothingForADateAfterToday()
        Dim page As New WebPage("/webbiorhythm/WebForm1.aspx")
        ' A Calendar day postback carries the number of days since 1 January 2000, so this
        ' argument selects the date three days from today.
        page.PostBack("__EVENTTARGET", "Calendar1", "__EVENTARGUMENT", (Today.AddDays(3) - New Date(2000, 1, 1)).Days.ToString())
        page.PostBack("Button1", "Show biorhythm")
        ' For a future date neither the chart image nor a Label1 element may be rendered.
        Assert.DoesNotContain("id=""Image1""", page.Html)
        Assert.Null(page.TextOf("Label1"))
    End Sub

    <Fact>
    Public Sub MobileBiorhythmShowsTheFirstFormThenTheReadingBehindItsLink()
        ' At first only the first form is rendered; Link1's href, once HTML-decoded, is fetched
        ' with a plain GET, and the page it returns must show the other form instead.
        Dim page As New WebPage("/mobilebiorhythm/MobileWebForm1.aspx")
        Assert.Contains("id=""Label1""", page.Html)
        Assert.DoesNotContain("id=""List1""", page.Html)
        Dim href = WebUtility.HtmlDecode(Regex.Match(page.Html, "<a id=""Link1"" href=""([^""]+)""").Groups(1).Value)
        page.Html = page.Send(WebPage.Host & href, Nothing)
        Assert.DoesNotContain("id=""Label1""", page.Html)

        Dim days = (Today - New Date(1980, 10, 24)).Days
        ' Each reading is the sine of days times 360/cycle degrees, scaled to -100..100 and
        ' rounded by CInt; the emotional one uses a format that puts negatives in brackets and
        ' writes zero as "Zero".
        Dim reading = Function(cycle As Integer) CInt(Math.Sin(days * (360 / cycle) * Math.PI / 180) * 100)
        Dim items = Regex.Matches(page.Html, "<li>([^<]*)</li>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value)
        ' The last line is the three readings' mean divided by 10 and rounded up: 40, 30 and -1
        ' give 69/3 = 23, then 2.3, then "3 of 10".
        Assert.Equal({"Emotional: " & reading(28).ToString("#0;(#0);Zero"),
                      "Physical: " & reading(23),
                      "Intellectual: " & reading(33),
                      "Today: " & Math.Ceiling((reading(28) + reading(23) + reading(33)) / 3 / 10) & " of 10"}, items)
    End Sub

    ''' <summary>The grid's product rows as price and name.</summary>
    Private Shared Function Products(ByVal page As WebPage) As List(Of String())
        ' Only a cell of digits, dots and commas followed directly by a text cell counts as a
        ' product row.
        Return Regex.Matches(page.Html, "<td>([\d.,]+)</td><td>([^<]+)</td>").Cast(Of Match)() _
            .Select(Function(m) New String() {m.Groups(1).Value, m.Groups(2).Value}).ToList()
    End Function

    <Fact>
    Public Sub EditGridShowsFiltersEditsDeletesAndPagesACategorysProducts()
        Dim page As New WebPage("/editgrid/WebForm1.aspx")
        ' The first category has 22 products, shown ten to a page.
        Assert.Equal("22 items in this category.", page.TextOf("lblRecords"))
        Assert.Equal(10, Products(page).Count)
        Assert.Equal("Lemon Fizz", Products(page)(0)(1))

        page.PostBack("__EVENTTARGET", "ddCategories", "ddCategories", "2")
        Assert.Equal("4 items in this category.", page.TextOf("lblRecords"))
        Assert.Equal({"Hot Pepper Sauce", "Herb Mustard", "Onion Relish", "Garlic Spread"}, Products(page).Select(Function(p) p(1)))

        ' Opens the second row for editing, finds its price box (the name ending in Textbox1) and
        ' the Update link's target, then posts both with the new price.
        page.Click("Edit", 1)
        Dim box = Regex.Match(page.Html, "name=""([^""]+Textbox1)""").Groups(1).Value
        page.PostBack("__EVENTTARGET", Regex.Match(page.Html, "__doPostBack\(&#39;([^&]+)&#39;,&#39;&#39;\)"">Update").Groups(1).Value, box, "12.34")
        Assert.Equal({"12.34", "Herb Mustard"}, Products(page)(1))
        ' Switching to another category and back reloads the list, so the new price must have been
        ' stored, not just echoed back.
        page.PostBack("__EVENTTARGET", "ddCategories", "ddCategories", "3")
        page.PostBack("__EVENTTARGET", "ddCategories", "ddCategories", "2")
        Assert.Equal({"12.34", "Herb Mustard"}, Products(page)(1))

        ' Deleting the first row must drop the count to 3 and remove that product.
        page.Click("Delete", 0)
        Assert.Equal("3 items in this category.", page.TextOf("lblRecords"))
        Assert.DoesNotContain("Hot Pepper Sauce", page.Html)

        page.PostBack("__EVENTTARGET", "ddCategories", "ddCategories", "1")
        ' Page 3 of category 1 holds its last two products; deleting both must leave 20 products,
        ' with 10 rows shown.
        page.Click("3")
        Assert.Equal({"Cherry Cola", "Vanilla Latte"}, Products(page).Select(Function(p) p(1)))
        page.Click("Delete", 1)
        page.Click("Delete", 0)
        Assert.Equal("20 items in this category.", page.TextOf("lblRecords"))
        Assert.Equal(10, Products(page).Count)

        ' A postback whose session has expired gets the page afresh.
        page.Cookies = New CookieContainer()
        ' With new cookies the session is gone, and the page must show 22 items again, so the
        ' earlier deletes were kept only in that session.
        page.PostBack("__EVENTTARGET", "ddCategories", "ddCategories", "2")
        Assert.Equal("22 items in this category.", page.TextOf("lblRecords"))
    End Sub

    <Fact>
    Public Sub BoundColumnsShowsTheCategoriesAPageAtATime()
        Dim page As New WebPage("/boundcolumns/webform1.aspx")
        ' Rows whose first cell is a number; the second cell is the category name.
        Dim names = Function() Regex.Matches(page.Html, "<td>\d+</td><td>([^<]+)</td>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        Assert.Equal({"Beverages", "Condiments", "Confections", "Dairy Products", "Grains/Cereals"}, names())
        ' The pager's "2" link must show the remaining three categories.
        page.Click("2")
        Assert.Equal({"Meat/Poultry", "Produce", "Seafood"}, names())
    End Sub

End Class
