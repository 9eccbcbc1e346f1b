Public Class SearchTests
    ''' <summary>
    ''' The to date falls back to today when omitted, so Range("") on its own gives an empty from
    ''' date.
    ''' </summary>
    Private Shared Function Range(ByVal fromDate As String, Optional ByVal toDate As String = Nothing) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"txtFDate", fromDate}, {"txtTDate", If(toDate, Site.Today)}}
    End Function

    Private Shared ReadOnly WeekAgo As String = DateTime.Today.AddDays(-7).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

    <Fact>
    Public Sub SearchListsTheOutletsBillsInTheRangeWithTheSummary()
        Site.Reset("T02")
        Site.Reset("T02X")
        ' Bill i is i days old with type types(i): two cash bills and one each of the other four.
        ' Even i are IP, and only bill 1 is cancelled.
        Dim types() As String = {"C", "R", "O", "I", "M", "C"}
        For i As Integer = 0 To types.Length - 1
            Site.Bill("T02", "T02-" & i, "O1", "00000" & i, i, If(i Mod 2 = 0, "I", "O"), types(i), cancel:=If(i = 1, "Y", "N"))
        Next
        ' These fall outside the search: ten days old is outside the week, O2 is another outlet,
        ' and T02X is another hospital.
        Site.Bill("T02", "T02-old", "O1", "000009", 10, "O", "C")
        Site.Bill("T02", "T02-other", "O2", "000008", 0, "O", "C")
        Site.Bill("T02X", "T02X-1", "O1", "000007", 0, "O", "C")
        Site.Sql("insert into patprocdreqmst (prc_mhcode, lb_code, pk_code, prd_date) values " &
                 "('T02', 'O1', null, current_date), ('T02', 'O2', null, current_date), ('T02', 'O1', 'PK', current_date), " &
                 "('T02', 'O1', null, current_date - 10), ('T02X', 'O9', null, current_date)")

        Dim page As Site = Site.SignIn("T02", "O1")
        page.Search(Range(WeekAgo))
        ' Oldest first, as the query orders by date and then bill number: T02-5 is five days old.
        Assert.Equal({"T02-5", "T02-4", "T02-3", "T02-2", "T02-1", "T02-0"}, page.GridSerials())
        Assert.Equal(6, page.Summary("Total Bills"))
        Assert.Equal(2, page.Summary("Cash Bills"))
        ' The one credit bill is the cancelled T02-1, so cancelled bills still count in the
        ' summary.
        Assert.Equal(1, page.Summary("Credit Bills"))
        Assert.Equal(1, page.Summary("OP Credit Bills"))
        Assert.Equal(1, page.Summary("IP Credit Bills"))
        Assert.Equal(1, page.Summary("Complimentary Bills"))
        ' Three of T02's requests fall within the week, including the O2 one; the ten-day-old
        ' request and T02X's are not counted.
        Assert.Equal(3, page.Summary("Pending Request"))
        Assert.Contains("Mr. John Patient", page.Html)
        Assert.Contains("Doctor Who", page.Html)
        Assert.Equal(1, Text.RegularExpressions.Regex.Matches(page.Html, "<div class='Cancelled RowLegend'>Cancelled</div>").Count)

        ' With outletwise "Y", the same data gives one pending request instead of three.
        Dim outletwise As Site = Site.SignIn("T02", "O1", "Y")
        outletwise.Search(Range(WeekAgo))
        Assert.Equal(1, outletwise.Summary("Pending Request"))
    End Sub

    <Fact>
    Public Sub DateMistakesWarnAndDoNotSearch()
        Site.Reset("T03")
        Site.Bill("T03", "T03-1", "O1", "000001", 0, "O", "C")
        Dim page As Site = Site.SignIn("T03", "O1")
        ' Each bad range posts no search: the warning script appears, and no grid rows or summary
        ' counts are rendered.
        page.Search(Range(""))
        Assert.Contains("ShowError('Warning','Please select from date');", page.Html)
        Assert.Empty(page.GridSerials())
        page.Search(Range(Site.Today, WeekAgo))
        Assert.Contains("ShowError('Warning','From date cannot be greater than to date.');", page.Html)
        Assert.Empty(page.GridSerials())
        Assert.DoesNotContain("SummaryCount'>", page.Html)
    End Sub

    <Fact>
    Public Sub ThirteenthBillMovesToPageTwo()
        Site.Reset("T04")
        ' Thirteen bills of today with ascending numbers; twelve fit the grid's first page, so
        ' only T04-13 moves to page two.
        For i As Integer = 1 To 13
            Site.Bill("T04", "T04-" & i, "O1", i.ToString("000000"), 0, "O", "C")
        Next
        Dim page As Site = Site.SignIn("T04", "O1")
        page.Search(Nothing)
        Assert.Equal(12, page.GridSerials().Count)
        Assert.DoesNotContain("$('#divNoItemFound').show();", page.Html)
        page.PostBack("grdBillSearch", "Page$2")
        Assert.Equal({"T04-13"}, page.GridSerials())
    End Sub

    <Fact>
    Public Sub EachFilterNarrowsTheList()
        Site.Reset("T05")
        Site.Bill("T05", "T05-1", "O1", "000042", 0, "O", "C")
        Site.Bill("T05", "T05-2", "O1", "000043", 0, "I", "R", "AB12", "Walk In")
        Site.Bill("T05", "T05-3", "O1", "000044", 0, "O", "M", "AB12", "Mary Billname")
        Dim page As Site = Site.SignIn("T05", "O1")
        page.Search(New Dictionary(Of String, String) From {{"txtBillno", "42"}})
        Assert.Equal({"T05-1"}, page.GridSerials())
        page.Search(New Dictionary(Of String, String) From {{"ddlBill", "R"}})
        Assert.Equal({"T05-2"}, page.GridSerials())
        ' Both AB12 bills match through the patient record's name, Mary Other, partially and
        ' regardless of case, even though T05-2's own bill name is Walk In.
        page.Search(New Dictionary(Of String, String) From {{"txtPatientName", "mary oth"}})
        Assert.Equal({"T05-2", "T05-3"}, page.GridSerials())
        ' Here only the name on the bill matches, so the filter searches both names.
        page.Search(New Dictionary(Of String, String) From {{"txtPatientName", "billname"}})
        Assert.Equal({"T05-3"}, page.GridSerials())
        ' PatientNumberConvert trims the spaces and pads the digits to 0000004711, which selects
        ' John Patient's bill.
        page.Search(New Dictionary(Of String, String) From {{"txtPatientNo", " 4711 "}})
        Assert.Equal({"T05-1"}, page.GridSerials())
        ' ab12 is upper-cased but not padded, since it is not all digits, and the bill type
        ' narrows the two AB12 bills to one.
        page.Search(New Dictionary(Of String, String) From {{"txtPatientNo", "ab12"}, {"ddlBill", "M"}})
        Assert.Equal({"T05-3"}, page.GridSerials())
        page.Search(New Dictionary(Of String, String) From {{"txtBillno", "45"}})
        Assert.Contains("$('#divNoItemFound').show();", page.Html)
    End Sub

    <Fact>
    Public Sub AmountsShowAtTheHospitalsDecimals()
        Site.Reset("T06")
        Site.Bill("T06", "T06-1", "O1", "000001", 0, "O", "C", amount:="1234.5")
        Try
            Site.Sql("update hospitalmast set mh_decimal = 3")
            Dim page As Site = Site.SignIn("T06", "O1")
            page.Search(Nothing)
            Assert.Contains("1,234.500", page.Html)
        Finally
            Site.Sql("update hospitalmast set mh_decimal = 2")
        End Try
    End Sub

    <Fact>
    Public Sub MenuRightsSetTheEditAndCancelFlags()
        Site.Reset("T07")
        ' Value returns Nothing when the input carries no value attribute, hence the fallback to
        ' empty.
        Assert.Equal("", If(Site.SignIn("T07", "O1").Value("hiddelright"), ""))
        ' The columns are hospital, user, module, menu type and menu id; OTHER gets only the edit
        ' right.
        Site.Sql("insert into usermenurights values ('T07', 'TUSER', 'BL', 'S', 'ALLOW_BILL_CANCEL'), ('T07', 'TUSER', 'BL', 'S', 'ALLOW_BILL_EDIT'), " &
                 "('T07', 'OTHER', 'BL', 'S', 'ALLOW_BILL_EDIT')")
        Dim page As Site = Site.SignIn("T07", "O1")
        Assert.Equal("yes", page.Value("hiddelright"))
        Assert.Equal("yes", page.Value("hideditrights"))
        ' OTHER has no ALLOW_BILL_CANCEL and gets no delete flag, so the flag follows that right
        ' for the signed-in user.
        Assert.Equal("", If(Site.SignIn("T07", "O1", userCode:="OTHER").Value("hiddelright"), ""))
    End Sub

    <Fact>
    Public Sub PageMethodAnswersTheSampleStatus()
        Site.Reset("T08")
        Site.Sql("insert into labsamplecollection values ('T08', 'T08-1', current_date)")
        Dim client As Net.Http.HttpClient = Site.SignIn("T08", "O1").Client
        For Each bill In {New With {.Slno = "T08-1", .Status = "Y"}, New With {.Slno = "T08-2", .Status = "N"}}
            Dim body As New Net.Http.StringContent("{""paramData"":{""bmcslno"":""" & bill.Slno & """,""MHcode"":""T08""}}", Text.Encoding.UTF8, "application/json")
            Dim answer As String = client.PostAsync(Site.PagePath & "/GetSampleCollectedStatus", body).Result.Content.ReadAsStringAsync().Result
            ' ASP.NET AJAX wraps the result in a d property; T08-2 has no sample row, hence N.
            Assert.Equal("{""d"":{""collectedsatatus"":""" & bill.Status & """}}", answer)
        Next
    End Sub
End Class
