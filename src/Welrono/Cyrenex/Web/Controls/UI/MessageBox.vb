' Renders a draggable message box: an absolutely positioned div holding a table with a title bar,
' a row with an optional image beside the message text, and a button row whose buttons depend on
' MB_Button. The public properties only store settings. OnInit fills in defaults for anything
' still unset, CreateChildControls builds the table from those fields, and AddAttributesToRender
' writes the div's position, width and shadow. Nothing in the control calls MyScript, so page code
' must call it to register the client-side drag code that moves the div when the title cell is
' dragged. SetEnabledAll is a separate helper that switches Enabled on common controls of a form,
' panel or page, and enters nested containers.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing

Namespace Welrono.Cyrenex.Web.Controls.UI
    ''' <summary>
    ''' Settings live in plain private fields, not in ViewState. Values set in markup are applied
    ''' again on every request, but values set from code are not kept across a postback and must be
    ''' set again each time.
    ''' </summary>
    Public Class MessageBox
        Inherits WebControl
        ''' <summary>
        ''' Left and top offsets of the box, kept as strings because AddAttributesToRender appends
        ''' px to them directly.
        ''' </summary>
        Private strLeft As String
        Private strTop As String
        ''' <summary>
        ''' Button layout selector: 2 gives Yes and No, 3 gives Yes, No and Cancel, and every other
        ''' value gives a single OK button.
        ''' </summary>
        Private intButton As Integer
        Private strMessage As String
        Private strTitle As String
        Private strImage As String
        Private strCss As String
        Private strCssTitle As String
        Private strCssMessage As String
        Private strButtonYes As String
        Private strButtonNo As String
        Private strButtonCancel As String
        Private intButtonWidth As Integer
        ''' <summary>
        ''' Server IDs for the buttons. The Yes ID is given to whichever of the OK button or the Yes
        ''' button is built, since only one of them exists per request.
        ''' </summary>
        Private strMB_IDYes As String
        Private strMB_IDNo As String
        Private strMB_IDCancel As String
        Private intMB_Width As Integer
        Private intMB_Height As Integer
        Private intMB_ImageWidth As Integer
        Private intMB_ImageHeight As Integer
        ''' <summary>
        ''' Color fields start as Color.Empty, which OnInit detects with IsEmpty to tell an unset
        ''' color from a chosen one.
        ''' </summary>
        Private MB_titleColor As Color
        Private MB_Box_Color As Color
        Private MB_Box_Shadow_Color As Color
        Private MB_Border_Width As Integer
        Private MB_Border_Color As Color
        Private MB_Border_Style As BorderStyle
        Private MB_TitleFontCol As Color
        Private MB_TitleFont_Name As String
        Private MB_TitleFont_Bold As Boolean
        Private intMB_Image_Border As Integer
        Private MB_MessageFont_Color As Color
        Private MB_ImageBorder_Color As Color
        Private MB_ImageBorder_Style As BorderStyle
        Private MB_MessageFont_Name As String
        Private MB_MessageFont_Size As Integer
        Private MB_MessageFont_Style As Boolean
        Private MB_ImageHide As Boolean
        Private MB_MessageTitleFont_Size As Integer
        ''' <summary>
        ''' Created together with the control, then sized, bordered and possibly hidden in
        ''' CreateChildControls.
        ''' </summary>
        Private Alertimage As New System.Web.UI.WebControls.Image
        Private MB_ButtonFore_Color As Color
        Private MB_ButtonBack_Color As Color
        Private MB_ButtonBorder_Color As Color
        Private MB_ButtonBorder_Width As Integer
        Private MB_ButtonBorder_Style As BorderStyle
        Private MB_ButtonFont_Bold As Boolean
        ''' <summary>
        ''' Filled in OnInit with the application's physical path taken from the current request.
        ''' </summary>
        Private homedirectory As String
        Protected Friend layer As HtmlControls.HtmlGenericControl
        Protected Friend ilayer As HtmlControls.HtmlGenericControl
        Protected Friend img As HtmlControls.HtmlGenericControl
        Protected Friend div As HtmlControls.HtmlGenericControl

        ''' <summary>
        ''' Assigned in CreateChildControls only for the chosen layout. In the single-button layout
        ''' ButtonYes, ButtonNo and ButtonCancel stay Nothing; with two buttons ButtonOK and
        ''' ButtonCancel stay Nothing.
        ''' </summary>
        Protected Friend ButtonOK As Button
        Protected Friend ButtonYes As Button
        Protected Friend ButtonNo As Button
        Protected Friend ButtonCancel As Button

        Public Property MB_BorderStyle() As BorderStyle
            Get
                Return MB_Border_Style
            End Get
            Set(ByVal Value As BorderStyle)
                MB_Border_Style = Value
            End Set
        End Property
        Public Property MB_BoxShadowColor() As Color
            Get
                Return MB_Box_Shadow_Color
            End Get
            Set(ByVal Value As Color)
                MB_Box_Shadow_Color = Value
            End Set
        End Property
        Public Property MB_BoxColor() As Color
            Get
                Return MB_Box_Color
            End Get
            Set(ByVal Value As Color)
                MB_Box_Color = Value
            End Set
        End Property
        Public Property MB_BorderColor() As Color
            Get
                Return MB_Border_Color
            End Get
            Set(ByVal Value As Color)
                MB_Border_Color = Value
            End Set
        End Property
        ''' <summary>
        ''' Border width of the outer table; OnInit turns negative values into 0.
        ''' </summary>
        Public Property MB_BorderWidth() As Integer
            Get
                Return MB_Border_Width
            End Get
            Set(ByVal Value As Integer)
                MB_Border_Width = Value
            End Set
        End Property

        Public Property MB_ButtonFontBold() As Boolean
            Get
                Return MB_ButtonFont_Bold
            End Get
            Set(ByVal Value As Boolean)
                MB_ButtonFont_Bold = Value
            End Set
        End Property
        Public Property MB_ButtonBorderStyle() As BorderStyle
            Get
                Return MB_ButtonBorder_Style
            End Get
            Set(ByVal Value As BorderStyle)
                MB_ButtonBorder_Style = Value
            End Set
        End Property
        Public Property MB_ButtonBorderWidth() As Integer
            Get
                Return MB_ButtonBorder_Width
            End Get
            Set(ByVal Value As Integer)
                MB_ButtonBorder_Width = Value
            End Set
        End Property
        Public Property MB_ButtonBorderColor() As Color
            Get
                Return MB_ButtonBorder_Color
            End Get
            Set(ByVal Value As Color)
                MB_ButtonBorder_Color = Value
            End Set
        End Property
        Public Property MB_ButtonBackColor() As Color
            Get
                Return MB_ButtonBack_Color
            End Get
            Set(ByVal Value As Color)
                MB_ButtonBack_Color = Value
            End Set
        End Property
        Public Property MB_ButtonForeColor() As Color
            Get
                Return MB_ButtonFore_Color
            End Get
            Set(ByVal Value As Color)
                MB_ButtonFore_Color = Value
            End Set
        End Property
        Public Property MB_ImageBorderColor() As Color
            Get
                Return MB_ImageBorder_Color
            End Get
            Set(ByVal Value As Color)
                MB_ImageBorder_Color = Value
            End Set
        End Property
        Public Property MB_ImageBorderStyle() As BorderStyle
            Get
                Return MB_ImageBorder_Style
            End Get
            Set(ByVal Value As BorderStyle)
                MB_ImageBorder_Style = Value
            End Set
        End Property
        ''' <summary>
        ''' Give a bare number such as 250, because px is appended when rendering; a value like
        ''' 250px would be written as 250pxpx. Unset, it becomes 250.
        ''' </summary>
        Public Property MB_Left() As String
            Get
                Return strLeft
            End Get
            Set(ByVal Value As String)
                strLeft = Value
            End Set
        End Property
        ''' <summary>
        ''' Same rule as MB_Left: a bare number that gets px appended, defaulting to 250.
        ''' </summary>
        Public Property MB_Top() As String
            Get
                Return strTop
            End Get
            Set(ByVal Value As String)
                strTop = Value
            End Set
        End Property
        ''' <summary>
        ''' 2 and 3 choose two or three buttons. 0, 1, negatives and anything above 3 all produce
        ''' one OK button; OnInit first turns negatives into 1.
        ''' </summary>
        Public Property MB_Button() As Integer
            Get
                Return intButton
            End Get
            Set(ByVal Value As Integer)
                intButton = Value
            End Set
        End Property
        Public Property MB_Message() As String
            Get
                Return strMessage
            End Get
            Set(ByVal Value As String)
                strMessage = Value
            End Set
        End Property
        Public Property MB_Title() As String
            Get
                Return strTitle
            End Get
            Set(ByVal Value As String)
                strTitle = Value
            End Set
        End Property
        ''' <summary>
        ''' Image URL shown left of the message. When left unset or empty, CreateChildControls hides
        ''' the image.
        ''' </summary>
        Public Property MB_Image() As String
            Get
                Return strImage
            End Get
            Set(ByVal Value As String)
                strImage = Value
            End Set
        End Property
        ''' <summary>
        ''' Becomes the ID of the OK button as well as the Yes button, so page code can find the
        ''' confirming button under one ID in every layout.
        ''' </summary>
        Public Property MB_IDYes() As String
            Get
                Return strMB_IDYes
            End Get
            Set(ByVal Value As String)
                strMB_IDYes = Value
            End Set
        End Property
        Public Property MB_IDNo() As String
            Get
                Return strMB_IDNo
            End Get
            Set(ByVal Value As String)
                strMB_IDNo = Value
            End Set
        End Property
        Public Property MB_IDCancel() As String
            Get
                Return strMB_IDCancel
            End Get
            Set(ByVal Value As String)
                strMB_IDCancel = Value
            End Set
        End Property
        Public Property MB_Css() As String
            Get
                Return strCss
            End Get
            Set(ByVal Value As String)
                strCss = Value
            End Set
        End Property
        ''' <summary>
        ''' A non-empty class replaces the inline title colors, font, bold setting and hand cursor,
        ''' leaving that look to the style sheet.
        ''' </summary>
        Public Property MB_CssTitle() As String
            Get
                Return strCssTitle
            End Get
            Set(ByVal Value As String)
                strCssTitle = Value
            End Set
        End Property
        ''' <summary>
        ''' A non-empty class is put on the message and button cells and turns off their inline
        ''' colors and fonts. The message label's own font and color settings still apply.
        ''' </summary>
        Public Property MB_CssMessage() As String
            Get
                Return strCssMessage
            End Get
            Set(ByVal Value As String)
                strCssMessage = Value
            End Set
        End Property
        ''' <summary>
        ''' The default depends on the layout: OK for the single button, Approve for the two- and
        ''' three-button layouts.
        ''' </summary>
        Public Property MB_ButtonYesText() As String
            Get
                Return strButtonYes
            End Get
            Set(ByVal Value As String)
                strButtonYes = Value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to Cancel, but only in the two- and three-button layouts.
        ''' </summary>
        Public Property MB_ButtonNoText() As String
            Get
                Return strButtonNo
            End Get
            Set(ByVal Value As String)
                strButtonNo = Value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to Ignore in the two- and three-button layouts, though only the three-button
        ''' layout shows it.
        ''' </summary>
        Public Property MB_ButtonCancelText() As String
            Get
                Return strButtonCancel
            End Get
            Set(ByVal Value As String)
                strButtonCancel = Value
            End Set
        End Property
        ''' <summary>
        ''' Width of each button. Values below 5, including the unset 0, become 70.
        ''' </summary>
        Public Property MB_ButtonWidth() As Integer
            Get
                Return intButtonWidth
            End Get
            Set(ByVal Value As Integer)
                intButtonWidth = Value
            End Set
        End Property
        ''' <summary>
        ''' Used both for the outer table and for the WIDTH of the positioned div. Values below 10
        ''' become 250.
        ''' </summary>
        Public Property MB_Width() As Integer
            Get
                Return intMB_Width
            End Get
            Set(ByVal Value As Integer)
                intMB_Width = Value
            End Set
        End Property
        ''' <summary>
        ''' Height of the outer table. Values below 1 become 8, far less than the rows need, so by
        ''' default the table is only as tall as its content.
        ''' </summary>
        Public Property MB_Height() As Integer
            Get
                Return intMB_Height
            End Get
            Set(ByVal Value As Integer)
                intMB_Height = Value
            End Set
        End Property
        ''' <summary>
        ''' Image size in both directions: values below 5 become 36, for width here and for height
        ''' below.
        ''' </summary>
        Public Property MB_ImageWidth() As Integer
            Get
                Return intMB_ImageWidth
            End Get
            Set(ByVal Value As Integer)
                intMB_ImageWidth = Value
            End Set
        End Property
        Public Property MB_ImageHeight() As Integer
            Get
                Return intMB_ImageHeight
            End Get
            Set(ByVal Value As Integer)
                intMB_ImageHeight = Value
            End Set
        End Property
        ''' <summary>
        ''' Title bar background, dark blue by default. It is used only while MB_CssTitle is empty,
        ''' like the title font color and name.
        ''' </summary>
        Public Property MB_TitleBarColor() As Color
            Get
                Return MB_titleColor
            End Get
            Set(ByVal Value As Color)
                MB_titleColor = Value
            End Set
        End Property
        Public Property MB_TitleFontColor() As Color
            Get
                Return MB_TitleFontCol
            End Get
            Set(ByVal Value As Color)
                MB_TitleFontCol = Value
            End Set
        End Property
        Public Property MB_TitleFontName() As String
            Get
                Return MB_TitleFont_Name
            End Get
            Set(ByVal Value As String)
                MB_TitleFont_Name = Value
            End Set
        End Property
        Public Property MB_TitleFontBold() As Boolean
            Get
                Return MB_TitleFont_Bold
            End Get
            Set(ByVal Value As Boolean)
                MB_TitleFont_Bold = Value
            End Set
        End Property
        ''' <summary>
        ''' Font size of the title label. Values below 1 become 10.
        ''' </summary>
        Public Property MB_MessageTitleFontSize() As Integer
            Get
                Return MB_MessageTitleFont_Size
            End Get
            Set(ByVal Value As Integer)
                MB_MessageTitleFont_Size = Value
            End Set
        End Property
        ''' <summary>
        ''' Border thickness around the image; negatives become 0.
        ''' </summary>
        Public Property MB_ImageBorderSize() As Integer
            Get
                Return intMB_Image_Border
            End Get
            Set(ByVal Value As Integer)
                intMB_Image_Border = Value
            End Set
        End Property
        Public Property MB_MessageFontColor() As Color
            Get
                Return MB_MessageFont_Color
            End Get
            Set(ByVal Value As Color)
                MB_MessageFont_Color = Value
            End Set
        End Property
        Public Property MB_MessageFontName() As String
            Get
                Return MB_MessageFont_Name
            End Get
            Set(ByVal Value As String)
                MB_MessageFont_Name = Value
            End Set
        End Property
        Public Property MB_MessageFontSize() As Integer
            Get
                Return MB_MessageFont_Size
            End Get
            Set(ByVal Value As Integer)
                MB_MessageFont_Size = Value
            End Set
        End Property
        ''' <summary>
        ''' Controls only whether the message text is bold.
        ''' </summary>
        Public Property MB_MessageFontStyle() As Boolean
            Get
                Return MB_MessageFont_Style
            End Get
            Set(ByVal Value As Boolean)
                MB_MessageFont_Style = Value
            End Set
        End Property
        ''' <summary>
        ''' Passing div makes the control's own outer element a div, the element the drag script
        ''' moves.
        ''' </summary>
        Public Sub New()
            MyBase.New("div")
        End Sub
        ''' <summary>
        ''' Runs before anything is built or rendered and fills a default only where a field is
        ''' still unset (Nothing, Color.Empty or out of range), so values from markup survive.
        ''' Captions are defaulted by layout. If MB_Button is changed from code after Init, for
        ''' example to 3 in a load handler, the No and Cancel captions stay Nothing.
        ''' </summary>
        Protected Overrides Sub OnInit(ByVal e As System.EventArgs)
            ' The base call raises the Init event, so Init handlers still see the unset fields.
            MyBase.OnInit(e)
            If strLeft Is Nothing Then strLeft = "250"
            If strTop Is Nothing Then strTop = "250"
            If strTitle Is Nothing Then strTitle = "MB_"
            ' Only negatives are corrected. 0 stays 0 and later falls into the single-button
            ' layout like 1.
            If intButton < 0 Then intButton = 1
            If strMB_IDYes Is Nothing Then strMB_IDYes = "MB_IDYes"
            If strMB_IDNo Is Nothing Then strMB_IDNo = "MB_IDNo"
            If strMB_IDCancel Is Nothing Then strMB_IDCancel = "MB_IDCancel"
            If strCss Is Nothing Then strCss = ""
            If strCssMessage Is Nothing Then strCssMessage = ""
            If strCssTitle Is Nothing Then strCssTitle = ""
            If strMessage Is Nothing Then strMessage = "No message to display here."

            ' Uses the same test as CreateChildControls, so the caption set here belongs to the
            ' button actually built. Example: 5 takes this branch and gets OK; 2 or 3 take the
            ' next and get Approve, Cancel and Ignore unless captions were set.
            If intButton = 1 Or intButton > 3 Or intButton < 1 Then
                If strButtonYes Is Nothing Then strButtonYes = "OK"
            ElseIf intButton > 1 And intButton < 4 Then
                If strButtonYes Is Nothing Then strButtonYes = "Approve"
                If strButtonNo Is Nothing Then strButtonNo = "Cancel"
                If strButtonCancel Is Nothing Then strButtonCancel = "Ignore"
            End If
            If intButtonWidth < 5 Then intButtonWidth = 70
            If intMB_Width < 10 Then intMB_Width = 250
            If intMB_Height < 1 Then intMB_Height = 8
            If intMB_ImageWidth < 5 Then intMB_ImageWidth = 36
            If intMB_ImageHeight < 5 Then intMB_ImageHeight = 36
            ' Needs the control to be on a page with a current request, which holds by Init time.
            If homedirectory Is Nothing Then homedirectory = Page.Request.PhysicalApplicationPath
            ' IsEmpty is true only for the unset value, so any explicitly chosen color is kept,
            ' even one equal to the default.
            If MB_titleColor.IsEmpty Then MB_titleColor = Color.DarkBlue
            If MB_TitleFontCol.IsEmpty Then MB_TitleFontCol = Color.Yellow
            If MB_Border_Color.IsEmpty Then MB_Border_Color = Color.Black
            If MB_Box_Color.IsEmpty Then MB_Box_Color = Color.LightGray
            If MB_Box_Shadow_Color.IsEmpty Then MB_Box_Shadow_Color = Color.LightGray
            If MB_TitleFont_Name Is Nothing Then MB_TitleFont_Name = "Verdana"
            If MB_TitleFont_Bold = False Then MB_TitleFont_Bold = False
            ' Negative image border widths become 0; 0 and above are kept.
            If intMB_Image_Border < 0 Then intMB_Image_Border = 0
            If MB_MessageFont_Color.IsEmpty Then MB_MessageFont_Color = Color.Black
            If MB_ImageBorder_Color.IsEmpty Then MB_ImageBorder_Color = Color.Black
            If MB_ImageBorder_Style = -1 Then MB_ImageBorder_Style = BorderStyle.None
            If MB_Border_Style = -1 Then MB_Border_Style = BorderStyle.None
            If MB_MessageFont_Name Is Nothing Then MB_MessageFont_Name = "Verdana"
            ' Sizes below 1, including the unset 0, take the default of 10.
            If MB_MessageFont_Size < 1 Then MB_MessageFont_Size = 10
            If MB_MessageFont_Style = False Then MB_MessageFont_Style = False
            If MB_ImageHide = False Then MB_ImageHide = False
            If MB_MessageTitleFont_Size < 1 Then MB_MessageTitleFont_Size = 10
            If MB_Border_Width < 0 Then MB_Border_Width = 0
        End Sub
        ''' <summary>
        ''' Builds the child tree from the fields OnInit prepared: an outer table with a title row,
        ''' a message row holding a nested image-and-text table, and a button row. ASP.NET calls it
        ''' when the children are first needed, at the latest before rendering, so OnInit's defaults
        ''' are already in place.
        ''' </summary>
        Protected Overrides Sub CreateChildControls()
            Dim ChildTable As New Table
            With ChildTable
                .BorderWidth = MB_Border_Width
                .BorderColor = MB_Border_Color
                .BorderStyle = MB_Border_Style
                .CellSpacing = 0
                ' Integer widths convert to pixel units, matching the WIDTH that
                ' AddAttributesToRender writes on the div.
                .Width = intMB_Width
                .Height = intMB_Height
            End With
            Dim ChildRow As TableRow
            Dim ChildCell As TableCell
            ' Adding the table to Controls renders it inside the control's outer div.
            Me.Controls.Add(ChildTable)

            ChildRow = New TableRow
            ChildRow.BorderWidth = 0
            ChildTable.Rows.Add(ChildRow)

            ChildCell = New TableCell
            Dim tlabel As New Label
            ' The title label carries the text, with its own font size and the title class.
            tlabel.Text = strTitle
            tlabel.Font.Size = MB_MessageTitleFont_Size
            tlabel.CssClass = strCssTitle
            ChildCell.Controls.Add(tlabel)
            ' The title cell gets the ID dragbar so it can be passed as the handle to Drag.init
            ' from MyScript, with the box's outer div as the root that moves.
            ChildCell.ID = "dragbar"
            ' Five columns is the most any button row uses (Yes, spacer, No, spacer, Cancel), so
            ' the title spans the full width in every layout.
            ChildCell.ColumnSpan = 5
            ChildCell.CssClass = strCssTitle
            ' With no title class, the inline colors, font and hand cursor are used. With a class,
            ' these are left to the style sheet.
            If strCssTitle = "" Then
                ChildCell.ForeColor = MB_TitleFontCol
                ChildCell.BackColor = MB_titleColor
                ChildCell.Font.Name = MB_TitleFont_Name
                ChildCell.Font.Bold = MB_TitleFont_Bold
                ChildCell.Font.Size = 8
                ChildCell.Style.Add("CURSOR", "hand")
            End If
            ChildRow.Cells.Add(ChildCell)


            ChildRow = New TableRow
            ChildRow.BorderWidth = 0
            ChildTable.Rows.Add(ChildRow)

            ' The message cell spans all five columns and holds its own nested table, so the image
            ' and text are laid out apart from the button columns.
            ChildCell = New TableCell
            ChildCell.ColumnSpan = 5
            ChildCell.CssClass = strCssMessage
            If strCssMessage = "" Then
                ChildCell.BackColor = MB_Box_Color
            End If
            ChildRow.Cells.Add(ChildCell)

            Dim TBodyall As Table
            TBodyall = New Table
            With TBodyall
                .BorderWidth = 0
                .CellSpacing = 0
            End With
            ChildCell.Controls.Add(TBodyall)

            Dim CRM As TableRow
            Dim Cm As TableCell
            '*****************
            '* Child Row No 0
            '*****************
            CRM = New TableRow
            CRM.BorderWidth = 0
            TBodyall.Rows.Add(CRM)

            '*****************
            '* Child Cell No 0
            '*****************
            Cm = New TableCell
            ' The image cell is fixed at 36 wide whatever MB_ImageWidth is; a wider image widens
            ' the cell.
            Cm.CssClass = strCssMessage
            Cm.BorderWidth = 0
            Cm.Width = 36
            Alertimage.BorderStyle = MB_ImageBorder_Style
            Alertimage.Height = intMB_ImageHeight
            Alertimage.Width = intMB_ImageWidth
            Alertimage.BorderWidth = intMB_Image_Border
            Alertimage.BorderColor = MB_ImageBorder_Color
            ' In VB, a Nothing string equals an empty one, so an unset or empty URL takes this
            ' branch. Visibility then comes from MB_ImageHide, which OnInit leaves False, so the
            ' image is hidden.
            If strImage = "" Then Alertimage.Visible = MB_ImageHide
            Alertimage.ImageUrl = strImage
            Cm.Controls.Add(Alertimage)
            CRM.Cells.Add(Cm)

            '*****************
            '* Child Cell No 1
            '*****************
            Cm = New TableCell
            Cm.CssClass = strCssMessage
            Cm.BorderWidth = 0
            Cm.CssClass = strCssMessage
            ' With no message class, the text cell is centered, bold and uses the box color for
            ' both background and border, so it blends into the box.
            If strCssMessage = "" Then
                Cm.HorizontalAlign = HorizontalAlign.Center
                Cm.ForeColor = Color.Black
                Cm.BackColor = MB_Box_Color
                Cm.BorderColor = MB_Box_Color
                Cm.Font.Name = "Verdana"
                Cm.Font.Bold = True
                Cm.Font.Size = 8
            End If
            ' The label's font and color are always applied and override the cell's inline font
            ' for the message text.
            Dim Amessage As New Label
            Amessage.Text = strMessage
            Amessage.ForeColor = MB_MessageFont_Color
            Amessage.Font.Name = MB_MessageFont_Name
            Amessage.Font.Size = MB_MessageFont_Size
            Amessage.Font.Bold = MB_MessageFont_Style
            Cm.Controls.Add(Amessage)
            CRM.Cells.Add(Cm)

            ChildRow = New TableRow
            ChildRow.BorderWidth = 0
            ChildTable.Rows.Add(ChildRow)
            ' Exactly one of this branch and the next runs, since their tests cover every integer
            ' between them. This one builds a single centered OK button across all five columns.
            If intButton = 1 Or intButton > 3 Or intButton < 1 Then
                ChildCell = New TableCell
                ChildCell.ColumnSpan = 5
                ChildCell.BorderWidth = 0
                ChildCell.CssClass = strCssMessage
                ChildCell.HorizontalAlign = HorizontalAlign.Center
                If strCssMessage = "" Then
                    ChildCell.ForeColor = Color.Black
                    ChildCell.BackColor = MB_Box_Color
                    ChildCell.Font.Name = "Verdana"
                    ChildCell.Font.Bold = MB_TitleFont_Bold
                    ChildCell.Font.Size = 8
                End If
                ButtonOK = New Button
                ButtonOK.ForeColor = MB_ButtonFore_Color
                ButtonOK.BackColor = MB_ButtonBack_Color
                ButtonOK.BorderColor = MB_ButtonBorder_Color
                ButtonOK.BorderWidth = MB_ButtonBorder_Width
                ButtonOK.BorderStyle = MB_ButtonBorderStyle
                ButtonOK.Font.Bold = MB_ButtonFontBold
                ' Shares the Yes ID, so page code looking for the confirming button uses one ID in
                ' both branches.
                ButtonOK.ID = strMB_IDYes
                ButtonOK.Text = strButtonYes
                ' The default 70 gives buttons 70 pixels wide.
                ButtonOK.Width = intButtonWidth
                ButtonOK.Style.Add("CURSOR", "hand")
                ChildCell.Controls.Add(ButtonOK)
                ChildRow.Cells.Add(ChildCell)
            End If
            ' Two- and three-button layouts: Yes sits right-aligned in its cell, followed by a
            ' 20-wide spacer cell and then No.
            If intButton > 1 And intButton < 4 Then
                ChildCell = New TableCell
                ChildCell.CssClass = strCssMessage
                ChildCell.BorderWidth = 0
                ChildCell.HorizontalAlign = HorizontalAlign.Right
                If strCssMessage = "" Then
                    ChildCell.ForeColor = Color.Black
                    ChildCell.BackColor = MB_Box_Color
                    ChildCell.Font.Name = "Verdana"
                    ChildCell.Font.Bold = True
                    ChildCell.Font.Size = 8
                End If
                ButtonYes = New Button
                ButtonYes.ForeColor = MB_ButtonFore_Color
                ButtonYes.BackColor = MB_ButtonBack_Color
                ButtonYes.BorderColor = MB_ButtonBorder_Color
                ButtonYes.BorderWidth = MB_ButtonBorder_Width
                ButtonYes.BorderStyle = MB_ButtonBorderStyle
                ButtonYes.Font.Bold = MB_ButtonFontBold
                ButtonYes.ID = strMB_IDYes
                ButtonYes.Text = strButtonYes
                ButtonYes.Width = intButtonWidth
                ButtonYes.Style.Add("CURSOR", "hand")
                ChildCell.Controls.Add(ButtonYes)
                ChildRow.Cells.Add(ChildCell)

                ChildCell = New TableCell
                ChildCell.Width = 20
                ChildCell.BorderWidth = 0
                ChildCell.CssClass = strCssMessage
                If strCssMessage = "" Then
                    ChildCell.BackColor = MB_Box_Color
                End If
                ChildRow.Cells.Add(ChildCell)

                ChildCell = New TableCell
                ChildCell.BorderWidth = 0
                ChildCell.CssClass = strCssMessage
                If strCssMessage = "" Then
                    ChildCell.ForeColor = Color.Black
                    ChildCell.BackColor = MB_Box_Color
                    ChildCell.Font.Name = "Verdana"
                    ChildCell.Font.Bold = True
                    ChildCell.Font.Size = 8
                End If
                ' With two buttons, No is left-aligned so it sits against the spacer opposite the
                ' right-aligned Yes; with three it is centered between Yes and Cancel.
                If intButton = 2 Then : ChildCell.HorizontalAlign = HorizontalAlign.Left : ElseIf intButton = 3 Then : ChildCell.HorizontalAlign = HorizontalAlign.Center : End If
                ButtonNo = New Button
                ButtonNo.ForeColor = MB_ButtonFore_Color
                ButtonNo.BackColor = MB_ButtonBack_Color
                ButtonNo.BorderColor = MB_ButtonBorder_Color
                ButtonNo.BorderWidth = MB_ButtonBorder_Width
                ButtonNo.BorderStyle = MB_ButtonBorderStyle
                ButtonNo.Font.Bold = MB_ButtonFontBold
                ButtonNo.ID = strMB_IDNo
                ButtonNo.Text = strButtonNo
                ButtonNo.Width = intButtonWidth
                ButtonNo.Attributes("WIDTH") = intButtonWidth.ToString
                ButtonNo.Attributes("HEIGHT") = intButtonWidth.ToString
                ButtonNo.Style.Add("CURSOR", "hand")
                ChildCell.Controls.Add(ButtonNo)
                ChildRow.Cells.Add(ChildCell)

                ' Only the three-button layout adds a 10-wide spacer and a left-aligned Cancel
                ' button, filling the fifth column the other rows span.
                If intButton = 3 Then
                    ChildCell = New TableCell
                    ChildCell.Width = 10
                    ChildCell.BorderWidth = 0
                    ChildCell.CssClass = strCssMessage
                    If strCssMessage = "" Then
                        ChildCell.BackColor = MB_Box_Color
                    End If
                    ChildRow.Cells.Add(ChildCell)

                    ChildCell = New TableCell
                    ChildCell.CssClass = strCssMessage
                    ChildCell.BorderWidth = 0
                    ChildCell.HorizontalAlign = HorizontalAlign.Left
                    If strCssMessage = "" Then
                        ChildCell.ForeColor = Color.Black
                        ChildCell.BackColor = MB_Box_Color
                        ChildCell.Font.Name = "Verdana"
                        ChildCell.Font.Bold = True
                        ChildCell.Font.Size = 8
                    End If
                    ButtonCancel = New Button
                    ButtonCancel.ForeColor = MB_ButtonFore_Color
                    ButtonCancel.BackColor = MB_ButtonBack_Color
                    ButtonCancel.BorderColor = MB_ButtonBorder_Color
                    ButtonCancel.BorderWidth = MB_ButtonBorder_Width
                    ButtonCancel.BorderStyle = MB_ButtonBorderStyle
                    ButtonCancel.Font.Bold = MB_ButtonFontBold
                    ButtonCancel.ID = strMB_IDCancel
                    ButtonCancel.Text = strButtonCancel
                    ButtonCancel.Width = intButtonWidth
                    ButtonCancel.Style.Add("CURSOR", "hand")
                    ChildCell.Controls.Add(ButtonCancel)
                    ChildRow.Cells.Add(ChildCell)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Adds the positioning style to the outer div. With defaults it writes LEFT:250px,
        ''' WIDTH:250px and TOP: 250px at z-index 9999 with absolute positioning. The shadow filter
        ''' is a legacy Internet Explorer filter in the shadow color, which other browsers ignore.
        ''' </summary>
        Protected Overrides Sub AddAttributesToRender(ByVal writer As System.Web.UI.HtmlTextWriter)
            ' The base writes the control's own attributes first, including its ID when one is
            ' set.
            MyBase.AddAttributesToRender(writer)
            ' The outer div gets the id showimage unless the control has an ID of its own, which
            ' the base has already written.
            If ID Is Nothing Then writer.AddAttribute(HtmlTextWriterAttribute.Id, "showimage")

            writer.AddAttribute(HtmlTextWriterAttribute.Style, "Z-INDEX: 9999; LEFT:" + strLeft & "px; WIDTH:" & intMB_Width & "px; POSITION: absolute; TOP: " & strTop + "px; filter:progid:DXImageTransform.Microsoft.Shadow(color='" & ColorTranslator.ToHtml(MB_Box_Shadow_Color) & "', direction='135', strength='3');")
        End Sub
        ''' <summary>
        ''' Sets Enabled on supported controls among the children of a form, Panel, MultiPage-like
        ''' or PageView-like control. When given a Page, it uses the page's first HtmlForm child
        ''' instead. It recurses into nested Panels and MultiPage or PageView controls; other
        ''' containers are not entered.
        ''' </summary>
        Public Sub SetEnabledAll(ByVal bEnabled As Boolean, ByVal ctlPageForm As Control)
            Dim ctlForm As Control
            Dim ctlForm2 As Control
            ' For controls that do not override ToString it returns the full type name. The
            ' MultiPage and PageView tests rely on that, matching by text in the name rather than
            ' by type.
            Dim strValue As String = ctlPageForm.ToString()
            If TypeOf ctlPageForm Is HtmlControls.HtmlForm Or TypeOf ctlPageForm Is Panel Or strValue.IndexOf("MultiPage") > -1 Or strValue.IndexOf("PageView") > -1 Then
                ctlForm = ctlPageForm
            ElseIf TypeOf ctlPageForm Is System.Web.UI.Page Then
                ctlForm = ctlPageForm
                For Each tmpControl As Control In ctlPageForm.Controls
                    If TypeOf tmpControl Is HtmlControls.HtmlForm Then
                        ctlForm = tmpControl
                        Exit For
                    End If
                Next
            End If
            ' Only the direct children of the chosen container are visited here; deeper levels are
            ' reached only through the recursive call.
            For Each ctlForm2 In ctlForm.Controls
                If TypeOf ctlForm2 Is TextBox Or TypeOf ctlForm2 Is Button Or TypeOf ctlForm2 Is DropDownList Or _
                 TypeOf ctlForm2 Is ListBox Or TypeOf ctlForm2 Is CheckBox Or TypeOf ctlForm2 Is CheckBoxList Or _
                 TypeOf ctlForm2 Is RadioButton Or TypeOf ctlForm2 Is Calendar Or TypeOf ctlForm2 Is AdRotator Or _
                 TypeOf ctlForm2 Is DataGrid Or TypeOf ctlForm2 Is DataList Or TypeOf ctlForm2 Is System.Web.UI.WebControls.Image Or _
                 TypeOf ctlForm2 Is ImageButton Or TypeOf ctlForm2 Is Label Or TypeOf ctlForm2 Is LinkButton Or _
                 TypeOf ctlForm2 Is System.Web.UI.WebControls.Xml Or TypeOf ctlForm2 Is Table Or TypeOf ctlForm2 Is RadioButtonList Then
                    ' The listed types get Enabled set directly. The loop does not descend into a
                    ' Table's cells or a grid's items.
                    CType(ctlForm2, WebControl).Enabled = bEnabled
                Else
                    strValue = ctlForm2.ToString()
                    ' Nested Panels and MultiPage or PageView controls are handled by the same
                    ' method with the same flag, one level at a time.
                    If TypeOf ctlForm2 Is Panel Or strValue.IndexOf("MultiPage") > -1 Or strValue.IndexOf("PageView") > -1 Then _
                      SetEnabledAll(bEnabled, ctlForm2)
                End If
            Next
        End Sub


        ''' <summary>
        ''' Builds a client-side Drag helper and registers it once per page as a startup script.
        ''' ASP.NET writes startup scripts at the end of the form, after the box's markup, so the
        ''' dragbar cell already exists when Drag.init runs.
        ''' </summary>
        Public Sub MyScript()
            ' Drag.init stores on the handle its root element, whether it moves by left and top
            ' (unless the swap flags are passed), optional bounds and mappers. Here only handle
            ' and root are passed, so there are no bounds and the box moves by left and top,
            ' keeping the div's inline LEFT and TOP. start records the mouse position and hooks
            ' document mousemove and mouseup. drag adds the mouse movement to the root's position:
            ' left 250 and a mouse move from x 300 to 340 gives left 290px. end removes both
            ' hooks, and fixE falls back to window.event.
            Dim strScriptDragDrop As String = "<SCRIPT language='javascript'>" & _
                             "var Drag = {" & _
                             "obj : null," & _
                             "init : function(o, oRoot, minX, maxX, minY, maxY, bSwapHorzRef, bSwapVertRef, fXMapper, fYMapper)" & _
                             "{" & _
                                "o.onmousedown" & vbTab & "= Drag.start;" & _
                                "o.hmode" & vbTab & vbTab & vbTab & "= bSwapHorzRef ? false : true ;" & _
                                "o.vmode" & vbTab & vbTab & vbTab & "= bSwapVertRef ? false : true ;" & _
                                "o.root = oRoot  && oRoot != null ? oRoot : o ;" & _
                                "if (o.hmode   && isNaN(parseInt(o.root.style.left  ))) o.root.style.left   = '0px';" & _
                                "if (o.vmode   && isNaN(parseInt(o.root.style.top   ))) o.root.style.top    = '0px';" & _
                                "if (!o.hmode  && isNaN(parseInt(o.root.style.right ))) o.root.style.right  = '0px';" & _
                                "if (!o.vmode  && isNaN(parseInt(o.root.style.bottom))) o.root.style.bottom = '0px';" & _
                                "o.minX" & vbTab & "= typeof minX != 'undefined' ? minX : null;" & _
                                "o.minY" & vbTab & "= typeof minY != 'undefined' ? minY : null;" & _
                                "o.maxX" & vbTab & "= typeof maxX != 'undefined' ? maxX : null;" & _
                                "o.maxY" & vbTab & "= typeof maxY != 'undefined' ? maxY : null;" & _
                                "o.xMapper = fXMapper ? fXMapper : null;" & _
                                "o.yMapper = fYMapper ? fYMapper : null;" & _
                                "o.root.onDragStart" & vbTab & "= new Function();" & _
                                "o.root.onDragEnd" & vbTab & "= new Function();" & _
                                "o.root.onDrag" & vbTab & vbTab & "= new Function();" & _
                             "}," & _
                             "start : function(e){" & _
                                "var o = Drag.obj = this;" & _
                                "e = Drag.fixE(e);" & _
                                "var y = parseInt(o.vmode ? o.root.style.top  : o.root.style.bottom);" & _
                                "var x = parseInt(o.hmode ? o.root.style.left : o.root.style.right );" & _
                                "o.root.onDragStart(x, y);" & _
                                "o.lastMouseX" & vbTab & "= e.clientX;" & _
                                "o.lastMouseY" & vbTab & "= e.clientY;" & _
                                "if (o.hmode) {" & _
                                    "if (o.minX != null)" & vbTab & "o.minMouseX" & vbTab & "= e.clientX - x + o.minX;" & _
                                    "if (o.maxX != null)" & vbTab & "o.maxMouseX" & vbTab & "= o.minMouseX + o.maxX - o.minX;" & _
                                "} else {" & _
                                    "if (o.minX != null) o.maxMouseX = -o.minX + e.clientX + x;" & _
                                    "if (o.maxX != null) o.minMouseX = -o.maxX + e.clientX + x;" & _
                                "}" & _
                                "if (o.vmode) {" & _
                                    "if (o.minY != null)" & vbTab & "o.minMouseY" & vbTab & "= e.clientY - y + o.minY;" & _
                                    "if (o.maxY != null)" & vbTab & "o.maxMouseY" & vbTab & "= o.minMouseY + o.maxY - o.minY;" & _
                                "} else {" & _
                                    "if (o.minY != null) o.maxMouseY = -o.minY + e.clientY + y;" & _
                                    "if (o.maxY != null) o.minMouseY = -o.maxY + e.clientY + y;" & _
                                "}" & _
                                "document.onmousemove" & vbTab & "= Drag.drag;" & _
                                "document.onmouseup" & vbTab & vbTab & "= Drag.end;" & _
                                "return false;" & _
                             "}," & _
                             "drag : function(e)" & _
                             "{" & _
                                "e = Drag.fixE(e);" & _
                                "var o = Drag.obj;" & _
                                "var ey" & vbTab & "= e.clientY;" & _
                                "var ex" & vbTab & "= e.clientX;" & _
                                "var y = parseInt(o.vmode ? o.root.style.top  : o.root.style.bottom);" & _
                                "var x = parseInt(o.hmode ? o.root.style.left : o.root.style.right );" & _
                                "var nx, ny;" & _
                                "if (o.minX != null) ex = o.hmode ? Math.max(ex, o.minMouseX) : Math.min(ex, o.maxMouseX);" & _
                                "if (o.maxX != null) ex = o.hmode ? Math.min(ex, o.maxMouseX) : Math.max(ex, o.minMouseX);" & _
                                "if (o.minY != null) ey = o.vmode ? Math.max(ey, o.minMouseY) : Math.min(ey, o.maxMouseY);" & _
                                "if (o.maxY != null) ey = o.vmode ? Math.min(ey, o.maxMouseY) : Math.max(ey, o.minMouseY);" & _
                                "nx = x + ((ex - o.lastMouseX) * (o.hmode ? 1 : -1));" & _
                                "ny = y + ((ey - o.lastMouseY) * (o.vmode ? 1 : -1));" & _
                                "if (o.xMapper)" & vbTab & vbTab & "nx = o.xMapper(y);" & _
                                "else if (o.yMapper)" & vbTab & "ny = o.yMapper(x);" & _
                                "Drag.obj.root.style[o.hmode ? 'left' : 'right'] = nx + 'px';" & _
                                "Drag.obj.root.style[o.vmode ? 'top' : 'bottom'] = ny + 'px';" & _
                                "Drag.obj.lastMouseX" & vbTab & "= ex;" & _
                                "Drag.obj.lastMouseY" & vbTab & "= ey;" & _
                                "Drag.obj.root.onDrag(nx, ny);" & _
                                "return false;" & _
                             "}," & _
                             "end : function()" & _
                             "{" & _
                                "document.onmousemove = null;" & _
                                "document.onmouseup   = null;" & _
                                "Drag.obj.root.onDragEnd(" & vbTab & "parseInt(Drag.obj.root.style[Drag.obj.hmode ? 'left' : 'right'])," & _
                                                "parseInt(Drag.obj.root.style[Drag.obj.vmode ? 'top' : 'bottom']));" & _
                                "Drag.obj = null;" & _
                             "}," & _
                             "fixE : function(e)" & _
                             "{" & _
                                "if (typeof e == 'undefined') e = window.event;" & _
                                "if (typeof e.layerX == 'undefined') e.layerX = e.offsetX;" & _
                                "if (typeof e.layerY == 'undefined') e.layerY = e.offsetY;" & _
                                "return e;" & _
                             "}" & _
                             "};" & _
                             "Drag.init(document.getElementById('dragbar'), document.getElementById('dragbar').closest('div'));" & _
                             "</script>"
            ' The check stops a second call, or a second message box on the same page, from
            ' registering the script again. Any other script registered under the key Startup also
            ' blocks this one.
            If Not Page.IsStartupScriptRegistered("Startup") Then
                Page.RegisterStartupScript("Startup", strScriptDragDrop)
            End If
        End Sub
    End Class
End Namespace
