''' <summary>The Patient Search page's jobs, driven over HTTP against the sample data of
''' src/App_Data/PatientSearch.sql.</summary>
Public Class PatientSearchTests

    ''' <summary>
    ''' These are PT00001 to PT00013: the "00000" format pads each number to five digits, so 13
    ''' gives PT00013, the shape that PageClient.Patients looks for. The tests expect the sample
    ''' data to hold exactly these patients, in this order.
    ''' </summary>
    Private Shared ReadOnly AllPatients As String() = Enumerable.Range(1, 13).Select(Function(i) "PT" & i.ToString("00000")).ToArray()

    ''' <summary>
    ''' Posts the search with every criterion empty, which Search treats as matching all. The
    ''' button's name and caption are sent as a browser sends a clicked submit button.
    ''' </summary>
    Private Shared Function SearchAll(page As PageClient) As PageClient
        page.AsyncPost("btnPatientSearch", "btnPatientSearch", "Search[Alt+R]")
        Return page
    End Function

    <Fact>
    Public Sub Opens_with_the_five_lists_filled()
        Dim html = New PageClient().Html
        For Each list In {"cmbSalutation", "cmbOrganization", "cmbRegion", "cmbReligion", "cmbOccupation"}
            ' Each list must open with a blank, empty-valued entry, the choice that adds no
            ' filter.
            Assert.Matches("<select name=""" & list & """[^>]*>\s*<option value=""""></option>", html)
        Next
        Assert.Contains("<option value=""4"">Dr.</option>", html)
        Assert.Contains("<option value=""2"">Ministry of Health</option>", html)
        Assert.Contains("<option value=""2"">North Coast</option>", html)
        Assert.Contains("<option value=""3"">Hinduism</option>", html)
        Assert.Contains("<option value=""5"">Physician</option>", html)
    End Sub

    <Fact>
    Public Sub Search_lists_the_patients_that_match_every_filled_field()
        Dim page As New PageClient()
        Dim form = page.Html
        ' Three letters of a name: PT00001, PT00002 and PT00012 match, listed in patient-number
        ' order.
        page.AsyncPost("btnPatientSearch", "txtPatientName", "AHM", "btnPatientSearch", "Search[Alt+R]")
        Assert.Equal({"PT00001", "PT00002", "PT00012"}, page.Patients())
        Assert.Contains("Mr. Ahmed Al Harthy", page.Html)
        Assert.Contains("Dr. Laila Hosni", page.Html)
        Assert.Contains("src=""img/vip.png""", page.Html)
        Assert.DoesNotContain("id=""PatientSearch""", page.Html)
        Assert.Contains("style.display = 'block'", page.Html)

        ' Restoring the first answer makes each search post the fresh page's hidden fields rather
        ' than those of the previous results.
        page.Html = form
        page.AsyncPost("btnPatientSearch", "cmbOrganization", "2", "btnPatientSearch", "Search[Alt+R]")
        Assert.Equal({"PT00002", "PT00004", "PT00005", "PT00010"}, page.Patients())

        page.Html = form
        ' Every filled field must hold. The name gives {1, 2, 12} and organisation 2 gives {2, 4,
        ' 5, 10}, so their only common patient is PT00002, and mobile 923 keeps it. The lowercase
        ' ahm still finds it.
        page.AsyncPost("btnPatientSearch", "txtPatientName", "ahm", "cmbOrganization", "2", "txtMobile", "923",
                       "btnPatientSearch", "Search[Alt+R]")
        Assert.Equal({"PT00002"}, page.Patients())
    End Sub

    <Fact>
    Public Sub Pager_shows_the_rest_of_the_search()
        Dim page = SearchAll(New PageClient())
        ' The grid shows ten rows a page, so page 1 holds PT00001 to PT00010 and Page$2 brings the
        ' other three.
        Assert.Equal(AllPatients.Take(10), page.Patients())
        page.AsyncPost("grdPatients", "__EVENTTARGET", "grdPatients", "__EVENTARGUMENT", "Page$2")
        Assert.Equal(AllPatients.Skip(10), page.Patients())
    End Sub

    <Fact>
    Public Sub Short_patient_name_is_refused_with_a_message()
        Dim page As New PageClient()
        ' Two characters are below the three that a name search needs: the answer alerts, lists no
        ' patient and keeps the typed text.
        page.AsyncPost("btnPatientSearch", "txtPatientName", "ah", "btnPatientSearch", "Search[Alt+R]")
        Assert.Contains("alert(""Patient Name: 3 characters are needed to search."")", page.Html)
        Assert.Empty(page.Patients())
        Assert.Equal("ah", page.Field("txtPatientName"))
    End Sub

    <Fact>
    Public Sub Clear_empties_the_form()
        Dim page As New PageClient()
        ' The filled fields travel with the Clear postback, so empty values in the answer show
        ' that the server reset them.
        page.AsyncPost("btnClear", "__EVENTTARGET", "btnClear", "txtPatientID", "PT0", "txtEmail", "example",
                       "cmbReligion", "1", "cmbOccupation", "2")
        For Each field In {"txtPatientID", "txtEmail", "cmbReligion", "cmbOccupation"}
            Assert.Equal("", page.Field(field))
        Next
    End Sub

    <Fact>
    Public Sub Back_returns_to_the_form_with_its_entries()
        Dim page As New PageClient()
        ' This is a full postback, not an async one; Omani nationality in region 3 matches PT00009
        ' alone.
        page.Post("txtNationality", "Omani", "cmbRegion", "3", "btnPatientSearch", "Search[Alt+R]")
        Assert.Equal({"PT00009"}, page.Patients())
        page.Post("__EVENTTARGET", "imgViewSearch")
        Assert.Equal("Omani", page.Field("txtNationality"))
        Assert.Equal("3", page.Field("cmbRegion"))
        Assert.DoesNotContain("id=""SearchListDiv""", page.Html)
        Assert.Matches("id=""divdemmy""[^>]*display:none", page.Html)
    End Sub

    <Fact>
    Public Sub Ok_shows_the_ticked_columns_while_paging_and_for_the_next_search()
        Dim page = SearchAll(New PageClient())
        Assert.DoesNotContain("name=""ptBg""", page.Html)
        page.Post("__EVENTTARGET", "btnViewColumn")
        Assert.Contains("name=""ptBg""", page.Html)
        ' Email left unticked, Blood Group ticked.
        page.AsyncPost("btnOK", "__EVENTTARGET", "btnOK", "ptId", "on", "ptName", "on", "ptGender", "on", "ptDbo", "on",
                       "ptAdd", "on", "ptPh", "on", "ptMob", "on", "ptBg", "on", "ptLasdoc", "on", "ptNat", "on", "ptnaid", "on")
        ' Ticked checkboxes are posted as "on" and unticked ones are left out, as browsers do. Sl#
        ' and Info appear although no box names them, and the choice must survive paging and a new
        ' search after Back.
        Dim chosen = {"Sl#", "Patient ID", "Patient Name", "Gender", "DOB", "Address", "Phone", "Mobile No",
                      "Nationality", "National ID", "Blood Group", "Last Visited Doctor", "Info"}
        Assert.Equal(chosen, page.Headers())
        Assert.DoesNotContain("name=""ptBg""", page.Html)
        page.AsyncPost("grdPatients", "__EVENTTARGET", "grdPatients", "__EVENTARGUMENT", "Page$2")
        Assert.Equal(chosen, page.Headers())
        page.Post("__EVENTTARGET", "imgViewSearch")
        SearchAll(page)
        Assert.Equal(chosen, page.Headers())
    End Sub

    <Fact>
    Public Sub Export_downloads_every_match_with_the_chosen_columns()
        Dim page = SearchAll(New PageClient())
        page.Post("__EVENTTARGET", "btnViewColumn")
        page.AsyncPost("btnOK", "__EVENTTARGET", "btnOK", "ptId", "on", "ptName", "on", "ptBg", "on")
        ' The export answer is an HTML table sent as an Excel attachment, so the same header and
        ' patient parsers read it.
        page.Post("__EVENTTARGET", "btnExportExcel")
        Assert.Equal("application/vnd.ms-excel", page.Response.Content.Headers.ContentType.MediaType)
        Assert.Equal("attachment", page.Response.Content.Headers.ContentDisposition.DispositionType)
        Assert.Equal({"Sl#", "Patient ID", "Patient Name", "Blood Group", "Info"}, page.Headers())
        ' The export holds all thirteen matches, not just the grid page's ten. The VIP flags
        ' appear as text, with no display styling or form.
        Assert.Equal(AllPatients, page.Patients())
        Assert.Matches("(?s)>PT00001<.*>VIP</span>.*>PT00003<.*>VVIP</span>", page.Html)
        Assert.DoesNotContain("display", page.Html)
        Assert.DoesNotContain("<form", page.Html)
    End Sub

End Class
