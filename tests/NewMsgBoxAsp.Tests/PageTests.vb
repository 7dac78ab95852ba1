''' <summary>
''' WebForm1 as the host serves it: the header and footer, the box on Button1, its answers and its
''' drag script.
''' </summary>
Public Class PageTests
    Private Const Form As String = "/WebForm1.aspx"

    ''' <summary>
    ''' Loads the form fresh and submits Button1, so each call gets its own view state and a newly
    ''' shown box.
    ''' </summary>
    Private Shared Function ShowBox() As String
        Return PostBack(Form, GetPage(Form), "Button1", "Show Message Box")
    End Function

    <Fact>
    Public Sub OpeningThePageShowsHeaderAndFooter()
        Dim page = GetPage(Form)
        ' Header texts keep their leading spaces.
        Assert.Contains(">                       Uer Custom Top Right Text Goes Here... ..</span>", page)
        Assert.Contains(">                       Uer Custom Bottom Right Text Goes Here... ..</span>", page)
        Assert.Matches("<a href=""a.gif""[^>]*>Push Me \.\.!!</a>", page)
        Assert.Contains("<img src=""b.gif""", page)
        ' Narrows the search to the footer panel, so its two texts must appear there and not just
        ' anywhere on the page.
        Dim footer = Regex.Match(page, "<div id=""Panel2"" title=""This is a Custom Footer Control in ASP.Net"">.*?</div>", RegexOptions.Singleline).Value
        Assert.Contains("Uer Left Side Text Goes Here... ..", footer)
        Assert.Contains("Uer Right Side Text Goes Here... ..", footer)
        ' Referenced images must be served as well, and a GIF file begins with the signature GIF.
        For Each image In {"a.gif", "b.gif", "d.gif"}
            Assert.StartsWith("GIF", GetPage("/" & image))
        Next
    End Sub

    ''' <summary>
    ''' SetEnabledAll(False, Me) switches off the buttons directly in the form, but not the box's own.
    ''' </summary>
    <Fact>
    Public Sub Button1ShowsTheBoxAndDisablesThePage()
        Dim page = ShowBox()
        Assert.Contains(">Uer Custom Title Here... ..</span>", page)
        Assert.Contains(">Uer Custom Message Here... ..</span>", page)
        Assert.Contains("<img src=""d.gif""", page)
        ' All three answers share the name and id yesno, so only the posted value tells them
        ' apart.
        For Each answer In {"Yes", "No", "Cancel"}
            Assert.Contains("<input type=""submit"" name=""yesno"" value=""" & answer & """ id=""yesno""", page)
        Next
        ' The host's own buttons carry disabled="disabled" while the box is open.
        For Each button In {"Button1", "Button2", "Button3"}
            Assert.Matches("name=""" & button & """ value=""[^""]*"" disabled=""disabled""", page)
        Next
    End Sub

    <Fact>
    Public Sub AnsweringYesWritesItAndEnablesThePage()
        Dim page = PostBack(Form, ShowBox(), "yesno", "Yes")
        ' The answer line comes first in the response, ahead of all markup.
        Assert.StartsWith("Button - Yes - Selected<", page)
        Assert.DoesNotContain("disabled", page)
        Assert.DoesNotContain("name=""yesno""", page)
    End Sub

    <Fact>
    Public Sub EachAnswerWritesItsOwnLineAndNoOtherValueDoes()
        ' One box response is posted three times, and each post carries only its hidden fields and
        ' the chosen button.
        Dim box = ShowBox()
        Assert.StartsWith("Button - No - Selected<", PostBack(Form, box, "yesno", "No"))
        Assert.StartsWith("Button - Cancel - Selected<", PostBack(Form, box, "yesno", "Cancel"))
        ' A value outside Yes, No and Cancel writes no answer line.
        Assert.DoesNotContain("Selected", PostBack(Form, box, "yesno", "Maybe"))
    End Sub

    <Fact>
    Public Sub TheBoxComesWithTheDragHelperBoundToItsTitleBar()
        Dim first = GetPage(Form)
        ' The helper is absent until the box is shown.
        Assert.DoesNotContain("Drag", first)
        Dim page = PostBack(Form, first, "Button1", "Show Message Box")
        Assert.Single(Regex.Matches(page, "var Drag = \{"))
        ' The script must come after the dragbar element, because init looks that element up by
        ' id.
        Assert.True(page.IndexOf("var Drag") > page.IndexOf("id=""dragbar"""))
        Assert.Matches("var Drag = \{.*Drag\.init\(document\.getElementById\('dragbar'\), ", page)
    End Sub
End Class
