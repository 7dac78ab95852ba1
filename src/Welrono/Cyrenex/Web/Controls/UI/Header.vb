' Draws a header as a div that holds nested tables. The image sits on the left and spans three
' rows, with a top-right label, a hyperlink row and a bottom-right label beside it. Public
' properties only store values in private fields. OnInit replaces values that are unset or out of
' range with defaults, CreateChildControls reads the fields to build the tables, and
' AddAttributesToRender supplies a fixed id when none is set. Values assigned after Init skip the
' defaulting step, so set them before the control is added to the page.
Imports System
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Web
Imports System.Web.HttpApplication
Imports System.Web.HttpContext
Imports System.Web.HttpCookie
Imports System.Web.HttpRequest
Imports System.Web.HttpResponse
Imports System.Web.HttpServerUtility


Namespace Welrono.Cyrenex.Web.Controls.UI

    ''' <summary>
    ''' A WebControl whose outer tag is a div; all the visible content is created as child controls.
    ''' </summary>
    Public Class Header : Inherits WebControl

        ''' <summary>
        ''' Position values are kept as strings. When unset they become "250" in OnInit.
        ''' </summary>
        Dim strLeft As String
        Dim strTop As String
        Dim strMsgTopRight As String
        Dim strMsgBottomRight As String
        ''' <summary>
        ''' Both HEADER_ThumbImage and HEADER_Image read and write this field, so whichever is set
        ''' last wins.
        ''' </summary>
        Dim strImage As String
        Dim strCss As String
        Dim strCssTitle As String
        Dim strCssMessage As String
        ''' <summary>
        ''' Colours start as Color.Empty, which OnInit turns into black. Any colour set explicitly
        ''' is kept.
        ''' </summary>
        Dim HEADERTopTextFont_Col As System.Drawing.Color
        Dim HEADERBottomTextFont_Col As System.Drawing.Color
        Dim HEADERHyperLinkFont_Col As System.Drawing.Color
        Dim HEADER_TextFont_Name As String
        Dim HEADER_TextFont_Bold As Boolean
        Dim intHEADER_Width As Integer
        Dim intHEADER_Height As Integer

        ''' <summary>
        ''' Image size in pixels. Values below 5, including the unset 0, become 36 in OnInit.
        ''' </summary>
        Dim intHEADER_ImageWidth As Integer
        Dim intHEADER_ImageHeight As Integer
        Dim intHEADER_Image_Border As Integer

        Dim strHEADER_AnchorText As String
        Dim HEADER_MessageFont_Size As Integer
        ''' <summary>
        ''' No property sets this flag, so it stays False. It becomes the image's Visible value when
        ''' the image URL is empty.
        ''' </summary>
        Dim HEADER_ImageHide As Boolean
        Dim HEADER_MessageTitleFont_Size As Integer
        Dim HEADER_Image_Border_Color As System.Drawing.Color
        ''' <summary>
        ''' An unset field holds 0, which is BorderStyle.NotSet.
        ''' </summary>
        Dim HEADER_ImageBorder_Style As System.Web.UI.WebControls.BorderStyle

        ''' <summary>
        ''' Filled in OnInit from the request's physical application path. This needs the control to
        ''' belong to a page when Init runs.
        ''' </summary>
        Dim homedirectory As String
        Protected Friend layer As HtmlGenericControl
        Protected Friend ilayer As HtmlGenericControl
        Protected Friend img As HtmlGenericControl
        Protected Friend div As HtmlGenericControl
        ''' <summary>
        ''' One Image per Header, created with the instance and placed in the first inner cell by
        ''' CreateChildControls.
        ''' </summary>
        Protected HeaderImage As System.Web.UI.WebControls.Image = New System.Web.UI.WebControls.Image()
        Public Property HEADER_BottomTextFontColor() As System.Drawing.Color
            Get
                Return HEADERBottomTextFont_Col
            End Get
            Set(ByVal Value As System.Drawing.Color)
                HEADERBottomTextFont_Col = Value
            End Set
        End Property
        Public Property HEADER_HyperLinkFont_Col() As System.Drawing.Color
            Get
                Return HEADERHyperLinkFont_Col
            End Get
            Set(ByVal Value As System.Drawing.Color)
                HEADERHyperLinkFont_Col = Value
            End Set
        End Property
        Public Property HEADER_TopTextFontColor() As System.Drawing.Color
            Get
                Return HEADERTopTextFont_Col
            End Get
            Set(ByVal Value As System.Drawing.Color)
                HEADERTopTextFont_Col = Value
            End Set
        End Property
        Public Property HEADER_TextFontName() As String
            Get
                Return HEADER_TextFont_Name
            End Get
            Set(ByVal Value As String)
                HEADER_TextFont_Name = Value
            End Set
        End Property
        Public Property HEADER_TextFontBold() As Boolean
            Get
                Return HEADER_TextFont_Bold
            End Get
            Set(ByVal Value As Boolean)
                HEADER_TextFont_Bold = Value
            End Set
        End Property
        Public Property HEADER_ImageBorderStyle() As System.Web.UI.WebControls.BorderStyle
            Get
                Return HEADER_ImageBorder_Style
            End Get
            Set(ByVal Value As System.Web.UI.WebControls.BorderStyle)
                HEADER_ImageBorder_Style = Value
            End Set
        End Property
        Public Property HEADER_Left() As String
            Get
                Return strLeft
            End Get
            Set(ByVal Value As String)
                strLeft = Value
            End Set
        End Property
        ''' <summary>
        ''' This property shares its backing field with HEADER_Image.
        ''' </summary>
        Public Property HEADER_ThumbImage() As String
            Get
                Return strImage
            End Get
            Set(ByVal Value As String)
                strImage = Value
            End Set
        End Property
        Public Property HEADER_AnchorText() As String
            Get
                Return strHEADER_AnchorText
            End Get
            Set(ByVal Value As String)
                strHEADER_AnchorText = Value
            End Set
        End Property
        Public Property HEADER_Top() As String
            Get
                Return strTop
            End Get
            Set(ByVal Value As String)
                strTop = Value
            End Set
        End Property
        Public Property HEADER_TextTopRight() As String
            Get
                Return strMsgTopRight
            End Get
            Set(ByVal Value As String)
                strMsgTopRight = Value
            End Set
        End Property
        Public Property HEADER_TextBottomRight() As String
            Get
                Return strMsgBottomRight
            End Get
            Set(ByVal Value As String)
                strMsgBottomRight = Value
            End Set
        End Property
        ''' <summary>
        ''' Writing here replaces any HEADER_ThumbImage value, since both use strImage.
        ''' </summary>
        Public Property HEADER_Image() As String
            Get
                Return strImage
            End Get
            Set(ByVal Value As String)
                strImage = Value
            End Set
        End Property
        Public Property HEADER_Css() As String
            Get
                Return strCss
            End Get
            Set(ByVal Value As String)
                strCss = Value
            End Set
        End Property
        Public Property HEADER_CssMessage() As String
            Get
                Return strCssMessage
            End Get
            Set(ByVal Value As String)
                strCssMessage = Value
            End Set
        End Property
        Public Property HEADER_Width() As Integer
            Get
                Return intHEADER_Width
            End Get
            Set(ByVal Value As Integer)
                intHEADER_Width = Value
            End Set
        End Property
        Public Property HEADER_Height() As Integer
            Get
                Return intHEADER_Height
            End Get
            Set(ByVal Value As Integer)
                intHEADER_Height = Value
            End Set
        End Property
        Public Property HEADER_ImageWidth() As Integer
            Get
                Return intHEADER_ImageWidth
            End Get
            Set(ByVal Value As Integer)
                intHEADER_ImageWidth = Value
            End Set
        End Property
        Public Property HEADER_ImageHeight() As Integer
            Get
                Return intHEADER_ImageHeight
            End Get
            Set(ByVal Value As Integer)
                intHEADER_ImageHeight = Value
            End Set
        End Property
        Public Property HEADER_ImageBorderSize() As Integer
            Get
                Return intHEADER_Image_Border
            End Get
            Set(ByVal Value As Integer)
                intHEADER_Image_Border = Value
            End Set
        End Property
        Public Property HEADER_ImageBorderColor() As System.Drawing.Color
            Get
                Return HEADER_Image_Border_Color
            End Get
            Set(ByVal Value As System.Drawing.Color)
                HEADER_Image_Border_Color = Value
            End Set
        End Property
        ''' <summary>
        ''' One size governs the top label, the hyperlink and the bottom label.
        ''' </summary>
        Public Property HEADER_TextFontSize() As Integer
            Get
                Return HEADER_MessageFont_Size
            End Get
            Set(ByVal Value As Integer)
                HEADER_MessageFont_Size = Value
            End Set
        End Property

#Region "Constructor"
        '/**
        '* The default constructor
        '* @return void
        '*/
        Public Sub New()
            ' Passing "div" makes the base class render this control's outer tag as a div.
            MyBase.New("div")

        End Sub
#End Region

#Region "OnInit Initialisation of Object Values"
        '/**
        '* Initialise of object values
        '* -Check the values has been set
        '* -On first time call set default values
        '* @return void
        '*/
        Protected Overrides Sub OnInit(ByVal e As System.EventArgs)

            ' The base Init runs first; the defaults below are then applied only to fields that
            ' are still unset.
            MyBase.OnInit(e)

            ' These string defaults test only for Nothing. An empty string counts as set and is
            ' kept, so HEADER_Css = "" leaves "" in place.
            If (strLeft Is Nothing) Then
                strLeft = "250"
            End If
            If (strTop Is Nothing) Then
                strTop = "250"
            End If
            If (strCss Is Nothing) Then
                strCss = ""
            End If
            If (strCssMessage Is Nothing) Then
                strCssMessage = ""
            End If
            If (strCssTitle Is Nothing) Then
                strCssTitle = ""
            End If

            If (strMsgTopRight Is Nothing) Then
                strMsgTopRight = "No Top Right Message to display ..!"
            End If
            If (strHEADER_AnchorText Is Nothing) Then
                strHEADER_AnchorText = "No Anchor Text to display ..!"
            End If
            If (strMsgBottomRight Is Nothing) Then
                strMsgBottomRight = "No Bottom Right Message to display ..!"
            End If
            ' A width of 980 is kept, while 0 or 9 becomes 250. The value is used as a pixel width
            ' for both the outer and inner tables.
            If (intHEADER_Width < 10) Then
                intHEADER_Width = 250
            End If
            ' A height of 100 is kept, while the unset 0 becomes 8.
            If (intHEADER_Height < 1) Then
                intHEADER_Height = 8
            End If
            If (intHEADER_ImageWidth < 5) Then
                intHEADER_ImageWidth = 36
            End If
            If (intHEADER_ImageHeight < 5) Then
                intHEADER_ImageHeight = 36
            End If
            If (homedirectory Is Nothing) Then
                ' Me.Page is dereferenced here, so the control must already be in a page's control
                ' tree when Init runs.
                homedirectory = Me.Page.Request.PhysicalApplicationPath
            End If

            ' A negative border width is raised to 0, so -3 becomes 0 and 5 stays 5.
            If (intHEADER_Image_Border < 0) Then
                intHEADER_Image_Border = 0
            End If
            ' IsEmpty is true only for the unset Color.Empty. A set colour such as Color.Green
            ' passes through unchanged.
            If (HEADER_Image_Border_Color.IsEmpty = True) Then
                HEADER_Image_Border_Color = System.Drawing.Color.Black
            End If
            ' This compares with -1, so an unset field, which holds 0, keeps its value.
            If (HEADER_ImageBorder_Style = CType(-1, BorderStyle)) Then
                HEADER_ImageBorder_Style = BorderStyle.None
            End If
            If (HEADERTopTextFont_Col.IsEmpty = True) Then
                HEADERTopTextFont_Col = System.Drawing.Color.Black
            End If
            If (HEADERBottomTextFont_Col.IsEmpty = True) Then
                HEADERBottomTextFont_Col = System.Drawing.Color.Black

            End If
            If (HEADERHyperLinkFont_Col.IsEmpty = True) Then
                HEADERHyperLinkFont_Col = System.Drawing.Color.Black

            End If
            If (HEADER_TextFont_Name Is Nothing) Then
                HEADER_TextFont_Name = "Verdana"
            End If
            ' A size below 1, including the unset 0, becomes 10.
            If (HEADER_MessageFont_Size < 1) Then
                HEADER_MessageFont_Size = 10
            End If
            If (HEADER_TextFont_Bold = False) Then
                HEADER_TextFont_Bold = False
            End If
            If (HEADER_ImageHide = False) Then
                HEADER_ImageHide = False
            End If
            If (HEADER_MessageTitleFont_Size < 1) Then
                HEADER_MessageTitleFont_Size = 10
            End If
        End Sub
#End Region

#Region "Create child controls"
        '/**
        '* Create child controls of the main table
        '* Display an Image, Title and content 
        '*
        '* The base function
        '*    <HEADER control>
        '*         Header,Left,Right
        '*    </HEADER control>
        '* 
        '* @return void
        '*/
        Protected Overrides Sub CreateChildControls()
            '
            ' Table
            '
            Dim tbl As Table = New Table
            ' The outer table has no border or cell spacing and takes its size from the defaulted
            ' width and height. Integer Units are pixels, so a width of 980 gives 980px.
            tbl.BorderWidth = New Unit(0)
            tbl.CellSpacing = 0
            tbl.Width = New Unit(intHEADER_Width)
            tbl.Height = New Unit(intHEADER_Height)
            ' The tables are children of the control, so they render inside its div.
            Controls.Add(tbl)
            '
            ' Create tbl.Border 
            '
            Dim tblr As TableRow
            Dim tblc As TableCell

            ' The first outer row is added with no cells.
            tblr = New TableRow
            tblr.BorderWidth = New Unit(0)
            tbl.Rows.Add(tblr)

            '
            ' Create tbl.Border 
            '
            tblc = New TableCell

            ' The second outer row holds the single cell that contains the nested table.
            tblr = New TableRow
            tblr.BorderWidth = New Unit(0)
            tbl.Rows.Add(tblr)


            '
            ' Create MessageBox Header
            '
            tblc = New TableCell
            ' The cell spans five columns, and an empty CSS class leaves the inline colours below
            ' in effect.
            tblc.ColumnSpan = 5
            tblc.CssClass = strCssMessage

            ' In Visual Basic, Nothing = "" is true, so the gray background also applies if OnInit
            ' never set the field.
            If strCssMessage = "" Then
                tblc.BackColor = System.Drawing.Color.LightGray
            End If

            tblr.Cells.Add(tblc)


            '
            ' Nest tbl Header
            '

            Dim tblIn As Table = New Table

            ' The inner table repeats the outer width and height, so both are the same size.
            tblIn.Width = New Unit(intHEADER_Width)
            tblIn.Height = New Unit(intHEADER_Height)
            tblIn.BorderWidth = New Unit(0)
            tblIn.CellSpacing = 0
            tblc.Controls.Add(tblIn)


            ' Create 2nd Row 
            Dim tblrIn As TableRow
            Dim tblcIn As TableCell
            ' The first inner row holds the image cell and the top-right text cell.
            tblrIn = New TableRow
            tblrIn.BorderWidth = New Unit(0)
            tblIn.Rows.Add(tblrIn)

            '
            ' Create Image cell -cell
            '
            tblcIn = New TableCell
            tblcIn.CssClass = strCssMessage
            tblcIn.BorderWidth = New Unit(0)
            ' The cell is fixed at 36 pixels whatever image width is set.
            tblcIn.Width = New Unit(36)

            ' The image takes its size and border from the fields after OnInit. With the defaults
            ' it is 36 by 36 with border width 0.
            HeaderImage.Height = New Unit(intHEADER_ImageHeight)
            HeaderImage.Width = New Unit(intHEADER_ImageWidth)
            HeaderImage.BorderWidth = New Unit(intHEADER_Image_Border)
            HeaderImage.BorderColor = HEADER_Image_Border_Color
            HeaderImage.BorderStyle = HEADER_ImageBorder_Style

            ' Only an empty or unset URL changes visibility. It then takes the always-False flag
            ' and hides the image; "b.gif" leaves it visible.
            If strImage = "" Then
                HeaderImage.Visible = HEADER_ImageHide
            End If
            HeaderImage.ImageUrl = strImage
            ' The image cell spans three rows: this one, the hyperlink row and the bottom text row
            ' added later.
            tblcIn.RowSpan = 3

            tblcIn.Controls.Add(HeaderImage)
            tblrIn.Cells.Add(tblcIn)


            '
            ' -cell 2nd
            '
            tblcIn = New TableCell
            tblcIn.CssClass = strCssMessage
            tblcIn.BorderWidth = New Unit(0)
            tblcIn.CssClass = strCssMessage

            ' Without a CSS class the cell gets inline gray styling and centred text. The
            ' alignment is then replaced with Right below, whichever branch ran.
            If strCssMessage = "" Then
                tblcIn.HorizontalAlign = HorizontalAlign.Center
                tblcIn.ForeColor = System.Drawing.Color.Black
                tblcIn.BackColor = System.Drawing.Color.LightGray
                tblcIn.BorderColor = System.Drawing.Color.LightGray
                tblcIn.Font.Name = "Verdana"
                tblcIn.Font.Bold = True
                tblcIn.Font.Size = 8
            End If

            '
            ' First line  tbl.cell
            '
            Dim tblText As Label = New Label
            ' The leading spaces render as one space in HTML, because browsers collapse runs of
            ' whitespace.
            tblText.Text = "                       " & strMsgTopRight
            tblText.ForeColor = HEADERTopTextFont_Col
            tblText.Font.Name = HEADER_TextFont_Name
            tblText.Font.Size = HEADER_MessageFont_Size
            ' This reads the property, which returns the same field that the hyperlink uses
            ' directly.
            tblText.Font.Bold = HEADER_TextFontBold

            tblcIn.HorizontalAlign = HorizontalAlign.Right
            tblcIn.Controls.Add(tblText)
            tblrIn.Cells.Add(tblcIn)

            '
            ' Create 3rd Row tbl.Top
            '
            tblr = New TableRow
            tblr.BorderWidth = New Unit(0)
            tbl.Rows.Add(tblr)


            '
            ' Nest tbl.Right - Second line
            '

            tblc = New TableCell
            ' This row goes into the inner table, where the image's row span fills the first
            ' column, so its cell lands in the second column.
            Dim tblrAnchor As New TableRow
            Dim tblAnchorText As New HyperLink
            ' The link target is always "a.gif"; no property changes it.
            tblAnchorText.NavigateUrl = "a.gif"
            tblAnchorText.Text = strHEADER_AnchorText
            tblAnchorText.ForeColor = HEADERHyperLinkFont_Col
            tblAnchorText.Font.Name = HEADER_TextFont_Name
            ' The link uses the same font name, size and weight as the two labels.
            tblAnchorText.Font.Size = HEADER_MessageFont_Size
            tblAnchorText.Font.Bold = HEADER_TextFont_Bold

            tblc.Controls.Add(tblAnchorText)
            tblrAnchor.Cells.Add(tblc)
            tblrAnchor.BorderWidth = New Unit(0)
            tblrAnchor.HorizontalAlign = HorizontalAlign.Left
            ' This is added as the second inner row, between the top text row and the bottom text
            ' row.
            tblIn.Rows.Add(tblrAnchor)

            '
            ' Nest tbl.Nested mtblTop
            '


            Dim tblText1 As Label = New Label
            ' Built like the top label, but it takes the bottom-text colour.
            tblText1.Text = "                       " & strMsgBottomRight
            tblText1.ForeColor = HEADERBottomTextFont_Col
            tblText1.Font.Name = HEADER_TextFont_Name
            tblText1.Font.Size = HEADER_MessageFont_Size
            tblText1.Font.Bold = HEADER_TextFontBold

            Dim tblcIn1 As New TableCell
            Dim tblrIn1 As New TableRow

            tblcIn1.Controls.Add(tblText1)
            tblrIn1.Cells.Add(tblcIn1)
            tblrIn1.BorderWidth = New Unit(0)
            tblrIn1.HorizontalAlign = HorizontalAlign.Right
            ' The third inner row completes the three rows that the image spans.
            tblIn.Rows.Add(tblrIn1)

        End Sub
#End Region

#Region "Add AddAttributes ToRender "

        '/**
        '* Adds the id attribute to the HtmlTextWriter at render
        '*
        '* @param System Object

        '*
        '* @return void
        '*/
        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)

            MyBase.AddAttributesToRender(writer)
            ' The same value for every instance without an ID; the base has already written the
            ' id of a control that has an ID of its own.
            If ID Is Nothing Then writer.AddAttribute(HtmlTextWriterAttribute.Id, "showimage")
        End Sub
#End Region

    End Class

End Namespace
