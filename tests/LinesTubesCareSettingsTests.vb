''' <summary>
''' Uses the page as a person would, over HTTP against the running site, with care items that each
''' test puts into the page's database itself.
''' </summary>
Public Class LinesTubesCareSettingsTests

    ''' <summary>
    ''' The site's port comes from the PORT environment variable and falls back to 8080 when it is
    ''' unset.
    ''' </summary>
    Private Shared ReadOnly PageUrl As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/NS/LinesTubesCareSettings.aspx"
    ' Unpooled, so that a test that ends the site's connections leaves none of its own broken.
    Private Shared ReadOnly ConnectionString As String =
        XDocument.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../src/web.config")).Descendants("add").First(Function(setting) setting.@name = "NurseStation").@connectionString & ";Pooling=false"

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts with both tables empty,
        ' and RESTART IDENTITY makes the serial numbers that Item returns start again.
        Sql("TRUNCATE nurse_linetube_sett, nurse_linetube RESTART IDENTITY")
    End Sub

    <Fact>
    Public Sub OpeningThePageListsTheLinesAndShowsTheFirstLinesItemsWithTheirSavedTicks()
        ' The items are entered out of line order, so the first Peripheral Line item has the
        ' lowest serial number.
        Dim dressing As Integer = Item("Peripheral Line", "Dressing dry and intact")
        Item("Arterial Line", "Pressure bag at 300 mmHg")
        Dim site As Integer = Item("Peripheral Line", "Site checked for redness")
        Saved(site, "Assisted for Insertion", "Y")
        Saved(dressing, "Monitoring", "Y")

        Dim page As String = GetPage()

        ' Peripheral Line comes first although Arterial Line sorts before it, because lines are
        ' ordered by the serial number of their first item.
        Assert.Equal({"Peripheral Line", "Arterial Line"}, Options(page, "ddlLine"))
        ' The site was ticked under "Assisted for Insertion" and the dressing only under
        ' "Monitoring", so the activity shown first gives Y for the site and N for the dressing.
        Assert.Equal({"Dressing dry and intact N", "Site checked for redness Y"}, Rows(page))
        Assert.Contains(">Peripheral Line</span>", page)
        Assert.Contains(">Assisted for Insertion</span>", page)
    End Sub

    <Fact>
    Public Sub OpeningThePageWithNoItemsWarnsOnlyWhenCalledFromTheNurseStation()
        Assert.Contains("ShowError('Warning','No data found.')", GetPage("?CallFrom=NS"))
        ' The same empty tables give a warning only when the query string carries CallFrom=NS.
        Assert.DoesNotContain("ShowError('Warning'", GetPage())
    End Sub

    <Fact>
    Public Sub ChangingTheLineOffersItsActivitiesAndShowsItsItems()
        Item("Arterial Line", "Pressure bag at 300 mmHg")
        Item("Peripheral Line", "Site checked for redness")

        Dim peripheral As String = Post(GetPage(), "__EVENTTARGET", "ddlLine", "ddlLine", "Peripheral Line")
        ' Options are compared as value and text, so Peripheral Line's list skips value 2, which
        ' is the first option of Arterial Line.
        Assert.Equal({"1 Insertion", "3 Monitoring", "4 Discontinued", "5 Removal"}, Options(peripheral, "ddlActivi", True))
        Assert.Equal({"Site checked for redness N"}, Rows(peripheral))

        Dim arterial As String = Post(peripheral, "__EVENTTARGET", "ddlLine", "ddlLine", "Arterial Line")
        Assert.Equal("2 Assisted for Insertion", Options(arterial, "ddlActivi", True)(0))
        Assert.Equal({"Pressure bag at 300 mmHg N"}, Rows(arterial))
    End Sub

    <Fact>
    Public Sub ChangingTheActivityShowsItsLabelAndTicks()
        Item("Peripheral Line", "Dressing dry and intact")
        Dim site As Integer = Item("Peripheral Line", "Site checked for redness")
        Saved(site, "Monitoring", "Y")

        ' A tick changed in the same post is dropped with the rows it was made on.
        Dim page As String = Post(GetPage(), "__EVENTTARGET", "ddlActivi", "ddlActivi", "3", "rptDetails$ctl01$chkSelect", "on")

        ' Choosing value 3 puts the Monitoring label on the page, together with that activity's
        ' saved ticks.
        Assert.Contains(">Monitoring</span>", page)
        Assert.Equal({"Dressing dry and intact N", "Site checked for redness Y"}, Rows(page))
    End Sub

    <Fact>
    Public Sub SearchShowsTheItemsOfTheChosenLineAndActivity()
        Item("Peripheral Line", "Site checked for redness")
        ' The page is loaded before the dressing is added and ticked, so the search has to read
        ' the tables again to list it.
        Dim page As String = GetPage()
        Saved(Item("Peripheral Line", "Dressing dry and intact"), "Assisted for Insertion", "Y")

        Assert.Equal({"Site checked for redness N", "Dressing dry and intact Y"}, Rows(Post(page, "btnSearch", " Search [Alt+R]")))
    End Sub

    <Fact>
    Public Sub SavingStoresTheTicksAndTheyComeBackOnTheNextLoad()
        ' Distinct entry dates show that each saved status carries the entry date of its own item.
        Dim site As Integer = Item("Peripheral Line", "Site checked for redness", New Date(2026, 11, 25, 14, 7, 9))
        Dim dressing As Integer = Item("Peripheral Line", "Dressing dry and intact", New Date(2026, 11, 13, 9, 30, 0))
        Saved(dressing, "Assisted for Insertion", "Y")

        ' Ticking row 1 and leaving out row 2's box unticks the dressing, which was stored as Y
        ' before the save.
        Dim page As String = Post(GetPage(), "rptDetails$ctl01$chkSelect", "on", "rptDetails$ctl02$chkSelect", Nothing, "btnSave", " Save [Alt+S] ")

        Assert.Contains("ShowError('Info','Data Saved successfully')", page)
        ' With serial numbers 1 and 2, the expected text is "1 Y 2 25/11/2026 14:07:09, 2 N 2
        ' 13/11/2026 09:30:00". Order 2 is the value of "Assisted for Insertion", and the
        ' dressing's Y has been replaced by N.
        Assert.Equal(site & " Y 2 25/11/2026 14:07:09, " & dressing & " N 2 13/11/2026 09:30:00",
                     Sql("SELECT string_agg(concat_ws(' ', ltn_slno, lac_status, lan_order, to_char(lad_entdate, 'DD/MM/YYYY HH24:MI:SS')), ', ' ORDER BY ltn_slno) " &
                         "FROM nurse_linetube_sett WHERE lac_activity = @p0 AND ltc_maindesc = @p1", "Assisted for Insertion", "Peripheral Line"))
        Assert.Equal({"Site checked for redness Y", "Dressing dry and intact N"}, Rows(GetPage()))
    End Sub

    <Fact>
    Public Sub ASaveThatTheDatabaseRefusesStoresNothing()
        Item("Peripheral Line", "Site checked for redness")
        Dim removed As Integer = Item("Peripheral Line", "Dressing dry and intact")
        Dim page As String = GetPage()
        ' The item is deleted after the page was rendered, so the posted rows still include an
        ' item that no longer exists.
        Sql("DELETE FROM nurse_linetube WHERE ltn_slno = @p0", removed)

        Assert.Contains("ShowError('Error','Failed to save')", Post(page, "rptDetails$ctl01$chkSelect", "on", "btnSave", " Save [Alt+S] "))
        ' The count is zero, so even the row for the item that still exists was not kept once the
        ' other row was refused.
        Assert.Equal(0L, Sql("SELECT count(*) FROM nurse_linetube_sett"))
    End Sub

    <Fact>
    Public Sub WhenTheDatabaseCannotBeReachedChangingTheActivityAndSavingSayTheyFailed()
        Saved(Item("Peripheral Line", "Site checked for redness"), "Assisted for Insertion", "Y")
        Dim page As String = GetPage()
        ' This also ends the connections the site already holds open.
        DatabaseReachable(False)
        Try
            ' The change uses up the site's connection that the database ended, so the save has to
            ' open a new one, which the database refuses.
            Dim changed As String = Post(page, "__EVENTTARGET", "ddlActivi", "ddlActivi", "3")
            Assert.Contains("ShowError('Error','Failed to load data')", changed)
            Assert.Empty(Rows(changed))
            Assert.Contains("ShowError('Error','Failed to save')", Post(page, "btnSave", " Save [Alt+S] "))
        Finally
            ' Connections are let in again even when an assertion fails, so later tests can still
            ' reach the database.
            DatabaseReachable(True)
        End Try
    End Sub

    <Fact>
    Public Sub CloseRegistersTheScriptThatClosesTheWindow()
        Assert.Contains("window.close();", Post(GetPage(), "btnClose", "Close [Alt+O]"))
    End Sub

    ''' <summary>
    ''' Parameters are named p0, p1 and so on in the order of the values, and only the first column
    ''' of the first row is returned.
    ''' </summary>
    Private Function Sql(ByVal text As String, ParamArray ByVal values() As Object) As Object
        Using connection As New NpgsqlConnection(ConnectionString), command As New NpgsqlCommand(text, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & i, values(i))
            Next
            connection.Open()
            Return command.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Lets new connections into the page's database or refuses them and ends the open ones.
    ''' </summary>
    Private Sub DatabaseReachable(ByVal reachable As Boolean)
        ' The commands run from the postgres database, because nursestation is about to refuse
        ' connections and have its sessions ended.
        Dim server As New NpgsqlConnectionStringBuilder(ConnectionString) With {.Database = "postgres"}
        ' The Boolean is concatenated as True or False, and PostgreSQL reads either word as a
        ' boolean literal.
        Dim text As String = "ALTER DATABASE nursestation ALLOW_CONNECTIONS " & reachable
        ' Only sessions on nursestation are ended, so the connection running this command stays
        ' open.
        If Not reachable Then text &= "; SELECT pg_terminate_backend(pid) FROM pg_stat_activity WHERE datname = 'nursestation'"
        Using connection As New NpgsqlConnection(server.ConnectionString), command As New NpgsqlCommand(text, connection)
            connection.Open()
            command.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Item(ByVal line As String, ByVal description As String, Optional ByVal entdate As Date = #2026-11-20#) As Integer
        ' The serial number that the database assigns is returned, and Sql's Object result is
        ' converted to Integer.
        Return Sql("INSERT INTO nurse_linetube (ltc_maindesc, ltc_subdesc, ltd_entdate) VALUES (@p0, @p1, @p2) RETURNING ltn_slno", line, description, entdate)
    End Function

    Private Sub Saved(ByVal slno As Integer, ByVal activity As String, ByVal status As String)
        ' The insert gives no column names, so it depends on the table's columns being serial
        ' number, activity, order, status, entry date and line, in that order.
        Sql("INSERT INTO nurse_linetube_sett VALUES (@p0, @p1, 0, @p2, now(), '')", slno, activity, status)
    End Sub

    Private Function GetPage(Optional ByVal query As String = "") As String
        Using client As New WebClient
            Return client.DownloadString(PageUrl & query)
        End Using
    End Function

    ''' <summary>
    ''' Posts the form back as a browser would, with the page's hidden fields, ticks and list
    ''' choices, after the changes given as name and value pairs (Nothing takes a field out).
    ''' </summary>
    Private Function Post(ByVal page As String, ParamArray ByVal changes() As String) As String
        ' A field that appears both hidden and ticked keeps the later value, because each
        ' assignment replaces the one before.
        Dim form As New NameValueCollection
        For Each input As Match In Regex.Matches(page, "<input [^>]*>")
            ' Unticked checkboxes and buttons are not copied, so a browser's behaviour is matched:
            ' a button is sent only when a change names it.
            If input.Value.Contains("type=""hidden""") Then form(Attribute(input.Value, "name")) = Attribute(input.Value, "value")
            If input.Value.Contains("checked=") Then form(Attribute(input.Value, "name")) = "on"
        Next
        For Each list As Match In Regex.Matches(page, "<select name=""([^""]+)"".*?</select>", RegexOptions.Singleline)
            ' The selected attribute must directly follow "option". When no option is marked
            ' selected, the list is sent with an empty value.
            form(list.Groups(1).Value) = Attribute(Regex.Match(list.Value, "<option selected[^>]*>").Value, "value")
        Next
        ' The changes are read in pairs, so an odd count would index past the end of the array.
        For i As Integer = 0 To changes.Length - 1 Step 2
            form.Remove(changes(i))
            If changes(i + 1) IsNot Nothing Then form(changes(i)) = changes(i + 1)
        Next
        Using client As New WebClient
            ' The form is posted to PageUrl without a query string, so a CallFrom given on the
            ' earlier load is not sent again.
            Return Encoding.UTF8.GetString(client.UploadValues(PageUrl, form))
        End Using
    End Function

    Private Function Attribute(ByVal tag As String, ByVal name As String) As String
        ' The leading space keeps the pattern from matching inside a longer attribute name. The
        ' value is HTML-decoded so that it can be posted as the browser would post it.
        Return WebUtility.HtmlDecode(Regex.Match(tag, " " & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    Private Function Options(ByVal page As String, ByVal list As String, Optional ByVal withValues As Boolean = False) As String()
        ' The quote after the list name stops a longer name from matching. The lazy pattern ends
        ' at the first closing select tag.
        Dim listMarkup As String = Regex.Match(page, "<select name=""" & list & """.*?</select>", RegexOptions.Singleline).Value
        ' With withValues, each entry reads as value, space, text, such as "3 Monitoring".
        Return Regex.Matches(listMarkup, "<option[^>]*>([^<]*)").Cast(Of Match)().
            Select(Function(m) If(withValues, Attribute(m.Value, "value") & " ", "") & WebUtility.HtmlDecode(m.Groups(1).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Each row of the table as its description and tick, such as "Site checked for redness Y".
    ''' </summary>
    Private Function Rows(ByVal page As String) As String()
        ' A row's description is the value of the hidden input whose name ends in $hdName. The row
        ' gives Y only when its $chkSelect box carries a checked attribute.
        Return Regex.Matches(page, "<tr id=""dvChildFooter"">.*?</tr>", RegexOptions.Singleline).Cast(Of Match)().
            Select(Function(row) Attribute(Regex.Match(row.Value, "<input [^>]*\$hdName""[^>]*>").Value, "value") & " " &
                                 If(Regex.IsMatch(row.Value, "\$chkSelect""[^>]*checked="), "Y", "N")).ToArray()
    End Function

End Class
