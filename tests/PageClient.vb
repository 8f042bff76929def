''' <summary>Drives the Patient Search page over HTTP as a browser does: each post sends back the
''' hidden fields of the last answer with the form's fields given.</summary>
Public Class PageClient
    Private Shared ReadOnly Url As String =
        If(Environment.GetEnvironmentVariable("PATIENT_SEARCH_URL"), "http://127.0.0.1:8090/PatientSearch.aspx")
    Private ReadOnly http As New HttpClient()

    Public Property Html As String
    Public Property Response As HttpResponseMessage

    Public Sub New()
        Html = http.GetStringAsync(Url).Result
    End Sub

    ''' <summary>A full postback of name, value pairs.</summary>
    Public Function Post(ParamArray fields() As String) As String
        Dim form As New Dictionary(Of String, String)
        ' The hidden fields, as a page or an async postback's answer carries them.
        For Each m As Match In Regex.Matches(Html, "name=""(__\w+)""[^>]*value=""([^""]*)""|\|hiddenField\|(__\w+)\|([^|]*)\|")
            form(m.Groups(1).Value & m.Groups(3).Value) = m.Groups(2).Value & m.Groups(4).Value
        Next
        For i = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Dim request As New HttpRequestMessage(HttpMethod.Post, Url) With {.Content = New FormUrlEncodedContent(form)}
        If form.ContainsKey("__ASYNCPOST") Then request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Response = http.SendAsync(request).Result
        Html = Response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>The UpdatePanel's async postback, as the control named sends it.</summary>
    Public Function AsyncPost(control As String, ParamArray fields() As String) As String
        Return Post(fields.Concat({"ScriptManger1", "UpdatePanel1|" & control, "__ASYNCPOST", "true"}).ToArray())
    End Function

    ''' <summary>The patient numbers listed, in order.</summary>
    Public Function Patients() As String()
        Return Regex.Matches(Html, ">(PT\d{5})<").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The grid's column headers.</summary>
    Public Function Headers() As String()
        Return Regex.Matches(Html, "<th[^>]*>([^<]*)</th>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The value of a text box, or the chosen entry of a list.</summary>
    Public Function Field(name As String) As String
        Dim m = Regex.Match(Html, "<input name=""" & name & """[^>]*value=""([^""]*)""|<select name=""" & name &
                            """(?:(?!</select>)[\s\S])*?<option selected=""selected"" value=""([^""]*)""")
        Return m.Groups(1).Value & m.Groups(2).Value
    End Function
End Class
