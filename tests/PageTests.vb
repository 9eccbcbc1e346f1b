Imports System.Globalization
Imports System.Net.Http

Public Class PageTests
    <Fact>
    Public Sub OpensOnlyForASignedInUserWithTodayAndTheHospitalDecimals()
        ' AllowAutoRedirect is off so that the 302 itself stays visible. Without a session cookie,
        ' CheckSession finds no UserCode and sends the request to the sign-in page.
        Dim anonymous As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri(Site.BaseUrl)}
        Dim response As HttpResponseMessage = anonymous.GetAsync(Site.PagePath).Result
        Assert.Equal(302, CInt(response.StatusCode))
        Assert.Equal("/Login.aspx", response.Headers.Location.OriginalString)

        Try
            Site.Sql("update hospitalmast set mh_decimal = 3")
            Dim page As Site = Site.SignIn("T01", "O1")
            Assert.Contains("id=""btnSearch""", page.Html)
            Assert.Equal(Site.Today, page.Value("txtFDate"))
            Assert.Equal(Site.Today, page.Value("txtTDate"))
            Assert.Equal("3", page.Value("hidDecimal"))
            ' A stored decimal count of 0 is expected to show as 2, so the page treats zero as
            ' unset rather than as no decimals.
            Site.Sql("update hospitalmast set mh_decimal = 0")
            Assert.Equal("2", Site.SignIn("T01", "O1").Value("hidDecimal"))
        Finally
            ' Restores the 2 the other tests assume, even when an assertion fails.
            Site.Sql("update hospitalmast set mh_decimal = 2")
        End Try
    End Sub

    <Fact>
    Public Sub StringResourceCarriesTodayInsideIntactScriptStatements()
        Dim html As String = Site.SignIn("T01", "O1").Html
        Dim today As String = DateTime.Today.ToString("dd MMM yyyy", CultureInfo.GetCultureInfo("en-GB"))
        ' Today appears twice: in the label as day, short month and year in en-GB, and in the
        ' hidden field as dd/MM/yyyy. The exact line breaks check that both statements stayed
        ' whole.
        Assert.Contains("$('#lblToday').text('" & today & "');" & vbCrLf & vbCrLf & "            $('#txtSelectedDate').val('" & Site.Today & "');" & vbLf, html)
        Assert.Contains("id=""txtSelectedDate"" value='" & Site.Today & "' />", html)
        Assert.Contains("<div id=""divNoItemFound""", html)
    End Sub
End Class
