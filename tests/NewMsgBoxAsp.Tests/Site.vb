''' <summary>
''' Reaches the site that tests/run serves at the address in SITE_URL, as a browser does.
''' </summary>
Module Site
    Private ReadOnly Url As String = Environment.GetEnvironmentVariable("SITE_URL")

    Function GetPage(path As String) As String
        Using client As New WebClient
            Return client.DownloadString(Url & path)
        End Using
    End Function

    ''' <summary>
    ''' Posts back the form of an earlier response with one submit button's name and value.
    ''' </summary>
    Function PostBack(path As String, page As String, name As String, value As String) As String
        Dim fields As New NameValueCollection
        For Each hidden In {"__VIEWSTATE", "__EVENTVALIDATION"}
            fields(hidden) = Regex.Match(page, "id=""" & hidden & """ value=""([^""]*)""").Groups(1).Value
        Next
        fields(name) = value
        Using client As New WebClient
            Dim reply = client.UploadValues(Url & path, fields)
            Return Text.Encoding.UTF8.GetString(reply)
        End Using
    End Function

    ''' <summary>
    ''' The markup from the marker &lt;hr id="id" /&gt; up to the next marker.
    ''' </summary>
    Function Section(page As String, id As String) As String
        Return Regex.Match(page, "<hr id=""" & id & """ />(.*?)<hr ", RegexOptions.Singleline).Groups(1).Value
    End Function
End Module
