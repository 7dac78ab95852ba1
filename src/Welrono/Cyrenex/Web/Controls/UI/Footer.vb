' A footer control that renders as a div holding a one-cell outer table, which nests an inner
' table whose single row shows one message at the left and another at the right. The properties
' only store values in private fields. OnInit replaces unset or too-small values with defaults,
' and CreateChildControls then reads those fields to build the tables. Values set after OnInit
' skip this default step. AddAttributesToRender supplies an id when the control has none.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing


Namespace Welrono.Cyrenex.Web.Controls.UI
Public Class Footer
    Inherits WebControl

    Private strLeft As String
    Private strTop As String
    Private strMessageLeft As String
    Private strMessageRight As String
    Private strImage As String
    Private strCss As String
    Private strCssTitle As String
    Private strCssMessage As String
    Private intFOOTER_Width As Integer
    Private intFOOTER_Height As Integer
    Private FOOTERLeftSideTextFont_Col As Color
    Private FOOTERRightSideTextFont_Col As Color
    Private FOOTER_TextFont_Bold As Boolean
    Private FOOTER_TextFont_Color As Color
    Private FOOTER_TextFont_Name As String
    Private FOOTER_TextFont_Size As Integer
    ''' <summary>
    ''' Filled in OnInit with the application's physical root folder, taken from the current page
    ''' request.
    ''' </summary>
    Private homedirectory As String
    Protected Friend layer As HtmlGenericControl
    Protected Friend ilayer As HtmlGenericControl
    Protected Friend img As HtmlGenericControl
    Protected Friend div As HtmlGenericControl
    Protected Alertimage As System.Web.UI.WebControls.Image

    Public Property FOOTER_Left() As String
        Get
            Return strLeft
        End Get
        Set(ByVal value As String)
            strLeft = value
        End Set
    End Property

    Public Property FOOTER_Top() As String
        Get
            Return strTop
        End Get
        Set(ByVal value As String)
            strTop = value
        End Set
    End Property

    ''' <summary>
    ''' A Nothing value becomes a placeholder message in OnInit, but an empty string is kept, so the
    ''' left cell then shows no message text.
    ''' </summary>
    Public Property FOOTER_TextLeft() As String
        Get
            Return strMessageLeft
        End Get
        Set(ByVal value As String)
            strMessageLeft = value
        End Set
    End Property

    Public Property FOOTER_TextRight() As String
        Get
            Return strMessageRight
        End Get
        Set(ByVal value As String)
            strMessageRight = value
        End Set
    End Property

    Public Property FOOTER_Image() As String
        Get
            Return strImage
        End Get
        Set(ByVal value As String)
            strImage = value
        End Set
    End Property

    Public Property FOOTER_Css() As String
        Get
            Return strCss
        End Get
        Set(ByVal value As String)
            strCss = value
        End Set
    End Property

    Public Property FOOTER_CssMessage() As String
        Get
            Return strCssMessage
        End Get
        Set(ByVal value As String)
            strCssMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Pixel width used for both tables; OnInit turns any value below 10 into 250, so a width of 8
    ''' renders as 250 pixels.
    ''' </summary>
    Public Property FOOTER_Width() As Integer
        Get
            Return intFOOTER_Width
        End Get
        Set(ByVal value As Integer)
            intFOOTER_Width = value
        End Set
    End Property

    ''' <summary>
    ''' Pixel height of both tables; OnInit turns 0 or any negative value into 8.
    ''' </summary>
    Public Property FOOTER_Height() As Integer
        Get
            Return intFOOTER_Height
        End Get
        Set(ByVal value As Integer)
            intFOOTER_Height = value
        End Set
    End Property

    Public Property FOOTER_LeftSideTextFontColor() As Color
        Get
            Return FOOTERLeftSideTextFont_Col
        End Get
        Set(ByVal value As Color)
            FOOTERLeftSideTextFont_Col = value
        End Set
    End Property

    Public Property FOOTER_RightSideTextFontColor() As Color
        Get
            Return FOOTERRightSideTextFont_Col
        End Get
        Set(ByVal value As Color)
            FOOTERRightSideTextFont_Col = value
        End Set
    End Property

    Public Property FOOTER_TextFontName() As String
        Get
            Return FOOTER_TextFont_Name
        End Get
        Set(ByVal value As String)
            FOOTER_TextFont_Name = value
        End Set
    End Property

    Public Property FOOTER_TextFontSize() As Integer
        Get
            Return FOOTER_TextFont_Size
        End Get
        Set(ByVal value As Integer)
            FOOTER_TextFont_Size = value
        End Set
    End Property

    ''' <summary>
    ''' Despite the name, this flag controls only bold text on both labels.
    ''' </summary>
    Public Property FOOTER_TextFontStyle() As Boolean
        Get
            Return FOOTER_TextFont_Bold
        End Get
        Set(ByVal value As Boolean)
            FOOTER_TextFont_Bold = value
        End Set
    End Property

    Public Sub New()
        ' Passing "div" makes the control's own tag a div rather than the span that WebControl's
        ' parameterless constructor gives.
        MyBase.New("div")
    End Sub

    ''' <summary>
    ''' Calling the base first keeps the normal Init event; every later check changes a field only
    ''' when it is still Nothing, empty or below its lower bound, so explicitly set values pass
    ''' through unchanged.
    ''' </summary>
    Protected Overrides Sub OnInit(ByVal e As System.EventArgs)
        MyBase.OnInit(e)
        If strLeft Is Nothing Then strLeft = "250"
        If strTop Is Nothing Then strTop = "250"
        If strCss Is Nothing Then strCss = ""
        If strCssMessage Is Nothing Then strCssMessage = ""
        If strCssTitle Is Nothing Then strCssTitle = ""
        If strMessageLeft Is Nothing Then strMessageLeft = "No Left Side Msg to display ..!"
        If strMessageRight Is Nothing Then strMessageRight = "No Right Side Msg to display ..!"
        If intFOOTER_Width < 10 Then intFOOTER_Width = 250
        If intFOOTER_Height < 1 Then intFOOTER_Height = 8
        ' Reading Me.Page.Request means the control must sit on a page that is serving a request
        ' when Init runs.
        If homedirectory Is Nothing Then homedirectory = Me.Page.Request.PhysicalApplicationPath
        ' An unset Color field is the empty Color value, so IsEmpty identifies colors nobody
        ' assigned and gives them black.
        If FOOTERLeftSideTextFont_Col.IsEmpty Then FOOTERLeftSideTextFont_Col = Color.Black
        If FOOTERRightSideTextFont_Col.IsEmpty Then FOOTERRightSideTextFont_Col = Color.Black
        If FOOTER_TextFont_Name Is Nothing Then FOOTER_TextFont_Name = "Verdana"
        ' A size below 1, including the unset 0, becomes 10.
        If FOOTER_TextFont_Size < 1 Then FOOTER_TextFont_Size = 10
        If Not FOOTER_TextFont_Bold Then FOOTER_TextFont_Bold = False
    End Sub

    ''' <summary>
    ''' Builds the child tree from the defaulted fields: an outer table, one row and one cell, then
    ''' an inner table in that cell with a single row of two label cells.
    ''' </summary>
    Protected Overrides Sub CreateChildControls()
        Dim lblLeft, lblRight As Label
        Dim cellOuter, cellInner, cellLeft, cellRight As TableCell
        Dim rowOuter, rowInner, rowMessages As TableRow
        Dim tblOuter As New Table
        Dim tblInner As Table

        ' Zero border and spacing keep the outer table from adding gaps around the inner one.
        tblOuter.BorderWidth = New Unit(0)
        tblOuter.CellSpacing = 0
        tblOuter.Width = New Unit(intFOOTER_Width)
        tblOuter.Height = New Unit(intFOOTER_Height)
        Me.Controls.Add(tblOuter)

        rowOuter = New TableRow
        rowOuter.BorderWidth = New Unit(0)
        tblOuter.Rows.Add(rowOuter)

        cellOuter = New TableCell
        cellOuter = New TableCell
        cellOuter.CssClass = strCssMessage
        ' With no CSS class given, the cell gets a light gray background so the footer stays
        ' visible; with a class, the stylesheet decides the background.
        If strCssMessage = "" Then cellOuter.BackColor = Color.LightGray
        rowOuter.Cells.Add(cellOuter)

        tblInner = New Table
        rowInner = New TableRow
        cellInner = New TableCell
        ' The inner table uses the same pixel size as the outer table, so it fills the single
        ' outer cell.
        tblInner.Width = New Unit(intFOOTER_Width)
        tblInner.Height = New Unit(intFOOTER_Height)
        tblInner.BorderWidth = New Unit(0)
        tblInner.CellSpacing = 0
        cellOuter.Controls.Add(tblInner)
        rowInner.BorderWidth = New Unit(0)

        cellLeft = New TableCell
        rowMessages = New TableRow
        lblLeft = New Label
        lblLeft.Text = "                       " & strMessageLeft
        lblLeft.ForeColor = FOOTERLeftSideTextFont_Col
        lblLeft.Font.Name = FOOTER_TextFont_Name
        ' An integer FontUnit is measured in points, so the default size 10 renders as 10pt.
        lblLeft.Font.Size = New FontUnit(FOOTER_TextFont_Size)
        lblLeft.Font.Bold = FOOTER_TextFont_Bold
        ' Left alignment here and right alignment on the other cell push the two messages toward
        ' opposite ends of the inner table's width.
        cellLeft.HorizontalAlign = HorizontalAlign.Left
        cellLeft.Controls.Add(lblLeft)
        rowMessages.Cells.Add(cellLeft)
        rowMessages.BorderWidth = New Unit(0)
        rowMessages.HorizontalAlign = HorizontalAlign.Left

        cellRight = New TableCell
        lblRight = New Label
        lblRight.Text = "                       " & strMessageRight
        lblRight.ForeColor = FOOTERRightSideTextFont_Col
        ' Both labels share the font name, size and bold setting; only their colors can differ.
        lblRight.Font.Name = FOOTER_TextFont_Name
        lblRight.Font.Size = New FontUnit(FOOTER_TextFont_Size)
        lblRight.Font.Bold = FOOTER_TextFont_Bold
        cellRight.HorizontalAlign = HorizontalAlign.Right
        cellRight.Controls.Add(lblRight)
        rowMessages.Cells.Add(cellRight)
        rowMessages.BorderWidth = New Unit(0)
        ' The messages row is the only row added to the inner table.
        tblInner.Rows.Add(rowMessages)
    End Sub

    ''' <summary>
    ''' The base writes the standard WebControl attributes before the fallback id is added, and
    ''' every footer without an ID of its own gets the same id value.
    ''' </summary>
    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        ' The base has already written the id of a control that has an ID of its own.
        If ID Is Nothing Then writer.AddAttribute(HtmlTextWriterAttribute.Id, "showimage")
    End Sub

End Class
End Namespace
