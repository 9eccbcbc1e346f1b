Imports System.Globalization
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A browser session on the running site (SITE_URL, default http://127.0.0.1:8080), and the test data it needs.
''' </summary>
Public Class Site
    Public Const Prefix As String = "ctl00$DoctorContentPlaceHolder$"
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Public Const PagePath As String = "/Billing/BillingSearch.aspx"
    Public Shared ReadOnly Today As String = DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

    Public ReadOnly Client As HttpClient
    ''' <summary>The last page received; its form is what the next postback sends.</summary>
    Public Html As String

    Public Sub New()
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.BaseAddress = New Uri(BaseUrl)}
    End Sub

    ''' <summary>Signs in through the sign-in stand-in and opens the page.</summary>
    Public Shared Function SignIn(ByVal hoCode As String, ByVal outletCode As String, Optional ByVal outletwise As String = "N",
                                  Optional ByVal userCode As String = "TUSER") As Site
        Dim site As New Site
        Dim form As New Dictionary(Of String, String) From {{"UserCode", userCode}, {"UserName", "Test User"},
            {"HoCode", hoCode}, {"OutletCode", outletCode}, {"outletwise", outletwise}}
        site.Html = site.Client.PostAsync("/Login.aspx", New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
        Return site
    End Function

    ''' <summary>Posts the page's form back as __doPostBack(target, argument) does, with the given fields changed.</summary>
    Public Function PostBack(ByVal target As String, ByVal argument As String, Optional ByVal fields As Dictionary(Of String, String) = Nothing) As String
        Dim form As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim name As String = Attribute(tag.Value, "name")
            If name IsNot Nothing AndAlso Attribute(tag.Value, "type") <> "button" Then form(name) = If(Attribute(tag.Value, "value"), "")
        Next
        form("__EVENTTARGET") = Prefix & target
        form("__EVENTARGUMENT") = argument
        If fields IsNot Nothing Then
            For Each field In fields
                form(Prefix & field.Key) = field.Value
            Next
        End If
        Html = Client.PostAsync(PagePath, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>Searches with the given fields; the other filters empty, the dates as the page has them.</summary>
    Public Function Search(ByVal fields As Dictionary(Of String, String)) As String
        Dim form As New Dictionary(Of String, String) From {{"txtBillno", ""}, {"ddlBill", ""}, {"txtPatientName", ""}, {"txtPatientNo", ""}}
        If fields IsNot Nothing Then
            For Each field In fields
                form(field.Key) = field.Value
            Next
        End If
        Return PostBack("btnSearch", "", form)
    End Function

    ''' <summary>The value of an attribute of one tag, quoted either way.</summary>
    Public Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Dim m As Match = Regex.Match(tag, "\s" & name & "=(""([^""]*)""|'([^']*)')")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(2).Value & m.Groups(3).Value), Nothing)
    End Function

    ''' <summary>The value of the input with that id in the last page.</summary>
    Public Function Value(ByVal id As String) As String
        Return Attribute(Regex.Match(Html, "<input[^>]*id=""" & id & """[^>]*>").Value, "value")
    End Function

    ''' <summary>The BMC_SLNO of each grid row of the last page, in order.</summary>
    Public Function GridSerials() As List(Of String)
        Return Regex.Matches(Html, "<input[^>]*id=""hdfbmcslno""[^>]*>").Cast(Of Match)().Select(Function(m) Attribute(m.Value, "value")).ToList()
    End Function

    ''' <summary>The summary's count under a note, such as "Cash Bills".</summary>
    Public Function Summary(ByVal note As String) As Integer
        Return CInt(Regex.Match(Html, "SummaryCount'>(\d+)</div>\s*<div class='SummaryNote'>" & note & "<").Groups(1).Value)
    End Function

    Public Shared Sub Sql(ByVal text As String)
        Using con As New NpgsqlConnection(If(Environment.GetEnvironmentVariable("HIS_DB"), "Host=127.0.0.1;Database=his;Username=his;Password=his"))
            con.Open()
            Using cmd As New NpgsqlCommand(text, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Clears a hospital's test rows and adds the patients, doctor and user its bills name.
    ''' </summary>
    Public Shared Sub Reset(ByVal hoCode As String)
        Sql("delete from billmast where mh_code = '" & hoCode & "'; delete from patprocdreqmst where prc_mhcode = '" & hoCode & "';" &
            "delete from labsamplecollection where mh_code = '" & hoCode & "'; delete from usermenurights where mh_code = '" & hoCode & "';" &
            "insert into salutationmast values ('T1', 'Mr.'), ('T2', 'Mrs.') on conflict do nothing;" &
            "insert into patientmast values ('0000004711', 'T1', 'John Patient', null), ('AB12', 'T2', 'Mary Other', 'm.jpg') on conflict do nothing;" &
            "insert into doctormast values ('TD1', 'Doctor Who') on conflict do nothing;" &
            "insert into usermast values ('TUSER', 'Test User') on conflict do nothing")
    End Sub

    ''' <summary>Adds a bill: its serial, outlet, number, days before today, IP/OP, type, patient, name on the bill, amount.</summary>
    Public Shared Sub Bill(ByVal hoCode As String, ByVal slno As String, ByVal outlet As String, ByVal billNo As String, ByVal daysAgo As Integer,
                           ByVal ipop As String, ByVal cacr As String, Optional ByVal ptNo As String = "0000004711",
                           Optional ByVal name As String = "John Patient", Optional ByVal amount As String = "1234.5", Optional ByVal cancel As String = "N")
        Sql(String.Format("insert into billmast values ('{0}', '{1}', '{2}', '{3}', current_date - {4}, '{5}', '{6}', '{7}', '{8}', 'TD1', {9}, '{10}', 'TUSER')",
                          slno, hoCode, outlet, billNo, daysAgo, ipop, cacr, ptNo, name, amount, cancel))
    End Sub
End Class
