''' <summary>Drives the site that start.sh serves, as a browser does, over rows of its own.</summary>
Public Class DoctorSearchTests
    ''' <summary>
    ''' Base address that every relative request path below is resolved against.
    ''' </summary>
    Const Site As String = "http://127.0.0.1:8080/"
    Const Db As String = "Host=127.0.0.1;Database=doctorsearch;Username=doctorsearch;Password=doctorsearch"

    ' Hospitals TA and T'Q are active, TX is not; doctor T2 (no qualification) works at both active ones.
    Shared Sub New()
        ' Talks straight to the PostgreSQL database behind the site, to seed rows and to count
        ' them outside the page.
        Using con As New NpgsqlConnection(Db)
            con.Open()
            ' Removes earlier test rows first, children before the rows they point at, so each run
            ' starts from the same data. 'T''Q' is SQL for the code T'Q. Rows without a T code
            ' stay in place.
            Dim sql As String = "DELETE FROM doctor_multi WHERE doc_code LIKE 'T%';" &
                "DELETE FROM doctor WHERE doc_code LIKE 'T%'; DELETE FROM hospital WHERE mh_code LIKE 'T%';" &
                "DELETE FROM speciality WHERE spc_code = 'TS'; DELETE FROM department WHERE dpc_code = 'TD';" &
                "INSERT INTO hospital VALUES ('TA', 'Test Alpha', 'T'), ('T''Q', 'Test Quote', 'T'), ('TX', 'Test Closed', 'F');" &
                "INSERT INTO speciality VALUES ('TS', 'Test Surgery'); INSERT INTO department VALUES ('TD', 'Test Ward');" &
                "INSERT INTO doctor VALUES ('T1', 'Test Bell', 'MD', 'TS', 'TD'), ('T2', 'Test Adams', NULL, 'TS', 'TD')," &
                " ('T3', 'Test Cole', 'MS', 'TS', 'TD');" &
                "INSERT INTO doctor_multi VALUES ('T1', 'TA'), ('T2', 'TA'), ('T2', 'T''Q'), ('T3', 'T''Q');"
            Using cmd As New NpgsqlCommand(sql, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function NewBrowser() As HttpClient
        ' The cookie container keeps the session cookie, so a sign-in carries over to later posts.
        ' Redirects are followed by default.
        Return New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.BaseAddress = New Uri(Site)}
    End Function

    Private Shared Function SignIn(ByVal browser As HttpClient, ByVal hospital As String) As String
        Dim form As New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"HoCode", hospital}})
        ' Login.aspx redirects once it has stored the code, so this returns the doctor search
        ' page's HTML, not the sign-in form.
        Return browser.PostAsync("Login.aspx", form).Result.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>Posts the page's form back with the hospital chosen, as the hidden search button does.</summary>
    Private Shared Function ChooseHospital(ByVal browser As HttpClient, ByVal page As String, ByVal hospital As String) As String
        Dim fields As New Dictionary(Of String, String)
        ' Copies the framework's hidden fields, whose names start with __, such as view state, so
        ' the postback is processed as one. Values are HTML-decoded because FormUrlEncodedContent
        ' encodes them again.
        For Each hidden As Match In Regex.Matches(page, "<input type=""hidden"" name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        fields("cmbHospital") = hospital
        ' Only the key's presence matters here: it makes btnPatientSearch the control whose Click
        ' is raised.
        fields("btnPatientSearch") = ""
        Return browser.PostAsync("Billing/DoctorSearch.aspx", New FormUrlEncodedContent(fields)).Result.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>The doctor table's rows, each its cells' text: Sl, doctor, qualification, speciality, department, hospital.</summary>
    Private Shared Function Rows(ByVal page As String) As List(Of String)
        Dim found As New List(Of String)
        ' Requires a td right after <tr>, which skips the header row of th cells. Singleline lets
        ' one row span several lines.
        For Each row As Match In Regex.Matches(page, "<tr>\s*<td.*?</tr>", RegexOptions.Singleline)
            ' Hidden inputs are stripped first, so the first cell's text is just the Sl number.
            Dim cells = From cell As Match In Regex.Matches(Regex.Replace(row.Value, "<input[^>]*>", ""), "<td[^>]*>(.*?)</td>", RegexOptions.Singleline)
                        Select cell.Groups(1).Value.Trim()
            found.Add(String.Join("|", cells))
        Next
        Return found
    End Function

    Private Shared Function Options(ByVal page As String) As List(Of String)
        Return (From opt As Match In Regex.Matches(page, "<option[^>]*>([^<]*)</option>") Select opt.Groups(1).Value).ToList()
    End Function

    <Fact>
    Public Sub NotSignedIn_RedirectsToLogin()
        ' No cookie is kept and no redirect is followed, so the 302 sent for a missing session is
        ' seen as it is.
        Using browser As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri(Site)}
            Dim response = browser.GetAsync("Billing/DoctorSearch.aspx").Result
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            Assert.Equal("/Login.aspx", response.Headers.Location.OriginalString)
        End Using
    End Sub

    ' The signed-in hospital's code holds a quote, which the page's filter must keep inside its SQL string.
    <Fact>
    Public Sub FirstView_ListsTheSignedInHospitalsDoctors()
        Using browser = NewBrowser()
            Dim page = SignIn(browser, "T'Q")
            ' The option value is HTML-encoded, so the quote in T'Q appears as &#39;.
            Assert.Matches("<option selected=""selected"" value=""T&#39;Q"">Test Quote</option>", page)
            ' Rows are ordered by doctor name and Sl starts at 1 within the filtered result.
            Assert.Equal({"1|Test Adams||Test Surgery|Test Ward|Test Quote", "2|Test Cole|MS|Test Surgery|Test Ward|Test Quote"}, Rows(page))
            ' The static text's fragments stand where the page class puts them.
            Assert.Matches("<table id=""tblDoctor""[^>]*>\s*<tr>\s*<th>Sl No</th>\s*<th>Doctor</th>\s*<th>Qualification</th>\s*" &
                "<th>Speciality</th>\s*<th>Department</th>\s*<th>Hospital</th>\s*</tr>\s*<tr>", page)
            Assert.Matches("(?s)/>\s*<script type=""text/javascript"">\s*//[^\n]*\s*function setPageNation\(\).*</script></head>", page)
            Assert.Contains("setPageNation();", page)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAHospital_ListsItsDoctors_AndAllHospitalsListsEvery()
        Using browser = NewBrowser()
            Dim page = ChooseHospital(browser, SignIn(browser, "T'Q"), "TA")
            Assert.Equal({"1|Test Adams||Test Surgery|Test Ward|Test Alpha", "2|Test Bell|MD|Test Surgery|Test Ward|Test Alpha"}, Rows(page))
            Dim all = Rows(ChooseHospital(browser, page, "ALL HOSPITALS"))
            Dim listed = String.Join(vbLf, all)
            Assert.Contains("|Test Adams||Test Surgery|Test Ward|Test Quote", listed)
            Assert.Contains("|Test Adams||Test Surgery|Test Ward|Test Alpha", listed)
            ' With every hospital listed, the row count is compared with all doctor_multi rows,
            ' including rows not seeded by these tests.
            Using con As New NpgsqlConnection(Db), cmd As New NpgsqlCommand("SELECT COUNT(*) FROM doctor_multi", con)
                con.Open()
                Assert.Equal(CLng(cmd.ExecuteScalar()), all.Count)
            End Using
            ' Sl must run 1, 2, … up to the row count with no gaps.
            Assert.Equal(Enumerable.Range(1, all.Count).Select(Function(n) n.ToString()), all.Select(Function(r) r.Split("|"c)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub InactiveHospital_IsNotOffered()
        Using browser = NewBrowser()
            Dim offered = Options(SignIn(browser, "TA"))
            ' ALL HOSPITALS is listed first, and TX, seeded with active flag 'F', must not be
            ' offered.
            Assert.Equal("ALL HOSPITALS", offered(0))
            Assert.Contains("Test Alpha", offered)
            Assert.DoesNotContain("Test Closed", offered)
        End Using
    End Sub
End Class
