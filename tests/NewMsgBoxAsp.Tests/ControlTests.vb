''' <summary>
''' The rules of the three controls, mostly through tests/pages/Controls.aspx, which declares them
''' with other values than WebForm1 does, each after a marker &lt;hr id="..." /&gt;.
''' </summary>
Public Class ControlTests
    ''' <summary>
    ''' MultiPage and PageView are empty local controls that only supply their type names. Nesting
    ''' them in the test class puts ControlTests+ before each name in the full type name.
    ''' </summary>
    Private Class MultiPage : Inherits Control : End Class
    Private Class PageView : Inherits Control : End Class

    ''' <summary>
    ''' Fetched once, when the shared field is first initialised, and every test reads sections of
    ''' this one response. The site at SITE_URL must therefore be up before the class is first
    ''' touched.
    ''' </summary>
    Private Shared ReadOnly Page As String = GetPage("/tests/Controls.aspx")

    ''' <summary>
    ''' Gives each submit input in a section as "name=value" in document order. For example,
    ''' name="m0" value="OK" becomes "m0=OK". The pattern needs type, name and value in exactly that
    ''' order, or nothing matches.
    ''' </summary>
    Private Shared Function Buttons(id As String) As String()
        Return Regex.Matches(Section(Page, id), "<input type=""submit"" name=""([^""]*)"" value=""([^""]*)""") _
            .Cast(Of Match)().Select(Function(m) m.Groups(1).Value & "=" & m.Groups(2).Value).ToArray()
    End Function

    <Fact>
    Public Sub MessageBoxButtonModes()
        Assert.Equal({"m0=OK"}, Buttons("box-mode0"))
        Assert.Equal({"m1=OK"}, Buttons("box-mode1"))
        Assert.Equal({"m4=Fine"}, Buttons("box-mode4"))
        ' Mode 2 gives two buttons, named with the y and n suffixes.
        Assert.Equal({"m2y=Approve", "m2n=Stop"}, Buttons("box-mode2"))
        ' With nothing set, the box shows three buttons whose names start with the same MB_ text
        ' that an unset box shows in its span.
        Assert.Equal({"MB_IDYes=Approve", "MB_IDNo=Cancel", "MB_IDCancel=Ignore"}, Buttons("box-unset"))
    End Sub

    <Fact>
    Public Sub MessageBoxDefaultsForWhatTheTagLeavesUnset()
        ' box-mode0 sets sizes, image and position, so it is the contrast for each default.
        Dim unset = Section(Page, "box-unset"), given = Section(Page, "box-mode0")
        Assert.Contains(">MB_</span>", unset)
        Assert.Contains("font-size:10pt;"">No message to display here.</span>", unset)
        ' The defaults are a 250px table and 70px buttons, and the given 10px and 5px replace
        ' them.
        Assert.Matches("<table[^>]*;width:250px;", unset)
        Assert.Matches("<table[^>]*;width:10px;", given)
        Assert.Matches("<input[^>]*;width:70px;", unset)
        Assert.Matches("<input[^>]*;width:5px;", given)
        Assert.DoesNotContain("<img", unset)
        Assert.Contains("<img src=""d.gif""", given)
        ' An unset box sits at LEFT 30px and TOP 40px in a div with id showimage, while box-mode1
        ' names its div box1.
        Assert.Matches("<div id=""showimage"" style=""Z-INDEX: 9999; LEFT:30px;[^""]*; TOP: 40px;", unset)
        Assert.Contains("<div id=""box1"" style=", Section(Page, "box-mode1"))
    End Sub

    <Fact>
    Public Sub HeaderAndFooterDefaults()
        Dim header = Section(Page, "header-unset"), footer = Section(Page, "footer-unset")
        Dim headerSet = Section(Page, "header-set"), footerSet = Section(Page, "footer-set")
        For Each message In {"No Top Right Message to display ..!", "No Anchor Text to display ..!",
                          "No Bottom Right Message to display ..!"}
            Assert.Matches("font-size:10pt;"">\s*" & Regex.Escape(message), header)
        Next
        Assert.Matches("font-size:10pt;"">\s*No Left Side Msg to display \.\.!", footer)
        Assert.Matches("font-size:10pt;"">\s*No Right Side Msg to display \.\.!", footer)
        Assert.Contains(">Go</a>", headerSet)
        ' The set footer's right text keeps its run of leading spaces.
        Assert.Contains(">                       West</span>", footerSet)
        ' Unset header and footer default to 8px by 250px, and set ones carry 1px by 10px.
        For Each unsetPart In {header, footer}
            Assert.Contains("height:8px;width:250px;", unsetPart)
        Next
        For Each givenPart In {headerSet, footerSet}
            Assert.Contains("height:1px;width:10px;", givenPart)
        Next
        Assert.DoesNotContain("<img", header)
        Assert.Contains("<img src=""b.gif""", headerSet)
    End Sub

    ''' <summary>
    ''' SetEnabledAll knows MultiPage and PageView by their type names, wherever those stand in the
    ''' full name: it takes one as its argument and walks into one inside a form.
    ''' </summary>
    <Fact>
    Public Sub SetEnabledAllWalksIntoMultiPageAndPageView()
        ' The tree is form > MultiPage > (Button, PageView > Button).
        Dim form As New HtmlForm, pages As New MultiPage, view As New PageView
        Dim inPages As New Button, inView As New Button
        form.Controls.Add(pages)
        pages.Controls.Add(inPages)
        pages.Controls.Add(view)
        view.Controls.Add(inView)
        Dim box As New MessageBox
        ' Starting from the form, the walk must pass through the MultiPage and then the PageView
        ' inside it to reach both buttons.
        box.SetEnabledAll(False, form)
        Assert.False(inPages.Enabled)
        Assert.False(inView.Enabled)
        ' Using the PageView itself as the root re-enables its button.
        box.SetEnabledAll(True, view)
        Assert.True(inView.Enabled)
    End Sub
End Class
