Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.Json
Imports System.Text.RegularExpressions
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI
Imports Xunit

''' <summary>
''' Runs against the site that "./run.sh test" serves on 127.0.0.1 at PORT.
''' </summary>
Public Class SiteTests

    ''' <summary>
    ''' Base address of the site under test; PORT picks the port, 8080 when it is unset, and the
    ''' trailing slash lets page paths be appended directly.
    ''' </summary>
    Private Shared ReadOnly Site As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/"
    ''' <summary>
    ''' One client is shared by every test, and each call blocks on .Result, so requests run one
    ''' after another.
    ''' </summary>
    Private Shared ReadOnly Client As New HttpClient()

    ''' <summary>
    ''' Calls a ListSearch method as the browser does and gives each item as "name ID".
    ''' </summary>
    Private Shared Function Search(ByVal method As String, ByVal prefixText As String) As String()
        ' The anonymous type takes its first member name from the variable, so the JSON keys are
        ' prefixText and count.
        Dim body As New StringContent(JsonSerializer.Serialize(New With {prefixText, .count = 10}), Encoding.UTF8, "application/json")
        Dim answer = Client.PostAsync(Site & "ListSearch.asmx/" & method, body).Result
        answer.EnsureSuccessStatusCode()
        Using document = JsonDocument.Parse(answer.Content.ReadAsStringAsync().Result)
            ' The answer's list sits under "d", and each item is itself a JSON array of text and
            ' value, as CreateAutoCompleteItem builds it; ["Green","3"] becomes "Green 3".
            Return document.RootElement.GetProperty("d").EnumerateArray().Select(Function(item) String.Join(" ", JsonSerializer.Deserialize(Of String())(item.GetString()))).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub ColorsMatchAnywhereIgnoringCaseInTableOrder()
        ' "green" also matches inside YellowGreen and BlueGreen, and the order follows the IDs 3,
        ' 4, 8, 14, not the alphabet.
        Assert.Equal({"Green 3", "YellowGreen 4", "BlueGreen 8", "Green-Blue 14"}, Search("GetColorsByName", "green"))
        ' An empty prefix yields all 16 colours even though count is 10.
        Assert.Equal(16, Search("GetColorsByName", "").Length)
    End Sub

    <Fact>
    Public Sub StatesMatchAnywhereIgnoringCaseInTableOrder()
        Assert.Equal({"New Hampshire 29", "New Jersey 30", "New Mexico 31", "New York 32"}, Search("GetStatesByName", "new"))
    End Sub

    <Fact>
    Public Sub TextThatIsNoColorIsShownEncodedAndUncoloured()
        Dim form As New Dictionary(Of String, String)
        ' The hidden fields from a fresh GET are copied so the postback carries a valid page
        ' state; the pattern depends on the attribute order name, id, value.
        For Each field As Match In Regex.Matches(Client.GetStringAsync(Site & "Default.aspx").Result, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            form(field.Groups(1).Value) = WebUtility.HtmlDecode(field.Groups(2).Value)
        Next
        ' The quote in both values checks that the labels HTML-encode what was posted, as &quot;
        ' in the expected markup shows.
        form("ColorSearchControl$SBox") = "red;x"""
        form("ColorSearchControl$HiddenControlID") = "5"""
        ' Naming the button in the form makes it the control that raised the postback.
        form("ColorSearchControl$subBtn") = ""
        Dim page = Client.PostAsync(Site & "Default.aspx", New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
        ' The ID is shown exactly as posted, quote included.
        Assert.Contains("<span id=""ValueSelectedLbl"">The ID of the color you chose is: 5&quot;</span>", page)
        Assert.Contains("<span id=""TextSelectedLbl"">The Text of the color you chose is: red;x&quot;</span>", page)
    End Sub

    <Fact>
    Public Sub PickingASuggestionShowsItsIdAndColouredName()
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking", "--disable-component-update", "--disable-sync", "--no-first-run")
        Using driver As New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
            Dim wait As New WebDriverWait(driver, TimeSpan.FromSeconds(30))
            ' A partial update replaces the labels while the wait reads them.
            wait.IgnoreExceptionTypes(GetType(StaleElementReferenceException))
            driver.Navigate().GoToUrl(Site & "Default.aspx")
            Dim box = driver.FindElement(By.Id("ColorSearchControl_SBox"))
            Assert.Equal("Type a color", box.GetDomProperty("placeholder"))

            ' Each suggestion marks the typed text; a click on the mark picks its item.
            box.SendKeys("gre")
            Dim marks = By.CssSelector("#ColorSearchControl_BoxFrame div > b")
            ' Waiting for exactly four marks means the list has finished filling for "gre".
            wait.Until(Function(d) d.FindElements(marks).Count = 4)
            ' Marks are compared upper-cased because each one keeps its item's own case, such as
            ' "Gre" in YellowGreen.
            Assert.All(driver.FindElements(marks), Sub(mark) Assert.Equal("GRE", mark.Text.ToUpperInvariant()))
            driver.FindElement(By.XPath("//div[.='YellowGreen']/b")).Click()
            wait.Until(Function(d) d.FindElement(By.Id("ValueSelectedLbl")).Text = "The ID of the color you chose is: 4")
            Assert.Equal("The Text of the color you chose is: YellowGreen", driver.FindElement(By.Id("TextSelectedLbl")).Text)
            ' The label's colour is the named CSS colour yellowgreen, computed as 154, 205, 50.
            Assert.Equal("rgba(154, 205, 50, 1)", driver.FindElement(By.Id("TextSelectedLbl")).GetCssValue("color"))

            ' A second search on the same page, after the partial update.
            box = driver.FindElement(By.Id("ColorSearchControl_SBox"))
            ' Clear removes "gre" so the new search starts from an empty box.
            box.Clear()
            box.SendKeys("red")
            ' The exact-text match picks only the item named Red, not others that contain it.
            wait.Until(Function(d) d.FindElements(By.XPath("//div[.='Red']")).Count = 1)
            driver.FindElement(By.XPath("//div[.='Red']")).Click()
            wait.Until(Function(d) d.FindElement(By.Id("ValueSelectedLbl")).Text = "The ID of the color you chose is: 1")
            Assert.Equal("rgba(255, 0, 0, 1)", driver.FindElement(By.Id("TextSelectedLbl")).GetCssValue("color"))
        End Using
    End Sub

End Class
