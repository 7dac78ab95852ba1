' Builds the page's header and footer and shows a message box when Button1 is clicked. On every
' load, including postbacks, a configured Header control goes into PlaceHolder1 and a Footer into
' Panel2. Button1_Click sets up NBox, disables the page's controls through SetEnabledAll, adds the
' box to Panel1 and calls MyScript. When a later post carries a "yesno" form field, CheckYesNo
' writes which of the three button texts came back and re-enables the controls.
Imports NewMsgBoxAsp.Welrono.Cyrenex.Web.Controls.UI
Imports System.Drawing
Imports System.Web.UI.WebControls

Public Class WebForm1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' These fields are created with each page instance, so every request gets a new header and a
    ''' new, unconfigured NBox. The NBox that CheckYesNo uses is not the one set up in an earlier
    ''' Button1_Click.
    ''' </summary>
    Dim objHead As New Header
    Dim NBox As New MessageBox

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SmartNavigation = True
        '-------------------------------
        N_Header()
        ' The header and footer are added on every load, postbacks included, because controls
        ' added in code are not recreated between requests.
        N_Footer()
        ' Request.Form returns Nothing when the field is absent, so the check runs only on a post
        ' that carries "yesno". It runs during Load, before any button click handler for the same
        ' post.
        If Request.Form("yesno") IsNot Nothing Then CheckYesNo()
    End Sub

    Private Sub N_Header()
        ' HEADER_Top and HEADER_Left are String properties, so these integers are converted and
        ' stored as "100" and "150".
        objHead.HEADER_Top = 100
        objHead.HEADER_Left = 150
        objHead.HEADER_Width = 980
        objHead.HEADER_Height = 100
        objHead.HEADER_TextTopRight = "Uer Custom Top Right Text Goes Here... .."
        objHead.HEADER_TextBottomRight = "Uer Custom Bottom Right Text Goes Here... .."
        objHead.HEADER_ThumbImage = "b.gif"
        objHead.HEADER_AnchorText = "Push Me ..!!"
        objHead.HEADER_ImageBorderSize = 5
        objHead.HEADER_ImageBorderStyle = BorderStyle.Double
        objHead.HEADER_TextFontSize = 15
        objHead.HEADER_TextFontBold = True
        objHead.HEADER_TextFontName = "Times New Roman"
        objHead.HEADER_TopTextFontColor = Color.Red
        objHead.HEADER_BottomTextFontColor = Color.Blue
        objHead.HEADER_ImageBorderColor = Color.Green
        objHead.HEADER_HyperLinkFont_Col = Color.White


        ' Set the properties before this Add. Adding the control runs its Init, which fills in
        ' defaults for any value still unset.
        PlaceHolder1.Controls.Add(objHead)
    End Sub

    Private Sub N_Footer()
        ' Unlike the header, the footer is a local object that exists only within this method.
        Dim objFooter As New Footer
        objFooter.FOOTER_Top = 100
        objFooter.FOOTER_Left = 150
        objFooter.FOOTER_Width = 980
        objFooter.FOOTER_Height = 50
        objFooter.FOOTER_TextLeft = "Uer Left Side Text Goes Here... .."
        objFooter.FOOTER_TextRight = "Uer Right Side Text Goes Here... .."
        objFooter.FOOTER_TextFontSize = 15
        objFooter.FOOTER_TextFontStyle = True
        objFooter.FOOTER_TextFontName = "Times New Roman"
        objFooter.FOOTER_LeftSideTextFontColor = Color.Red
        objFooter.FOOTER_RightSideTextFontColor = Color.Green
        Panel2.ToolTip = "This is a Custom Footer Control in ASP.Net"
        Panel2.Controls.Add(objFooter)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        '------------------------
        NBox.SetEnabledAll(False, Me)
        NBox.MB_Button = 3
        NBox.MB_Top = 50
        NBox.MB_Left = 150
        NBox.MB_Width = 300
        NBox.MB_Height = 150
        NBox.MB_ButtonWidth = 60
        ' All three IDs are the same name, so CheckYesNo reads one form field and tells the
        ' buttons apart by value. It compares that value with the three button texts set below.
        NBox.MB_IDYes = "yesno"
        NBox.MB_IDNo = "yesno"
        NBox.MB_IDCancel = "yesno"
        NBox.MB_ButtonYesText = "Yes"
        NBox.MB_ButtonNoText = "No"
        NBox.MB_ButtonCancelText = "Cancel"
        NBox.MB_Title = "Uer Custom Title Here... .."
        NBox.MB_Message = "Uer Custom Message Here... .."
        NBox.MB_MessageFontSize = 10
        NBox.MB_Image = "d.gif"
        NBox.MB_TitleBarColor = Color.Orange
        NBox.MB_BoxColor = Color.LightSeaGreen
        NBox.MB_BoxShadowColor = Color.LightSalmon
        NBox.MB_TitleFontColor = Color.Maroon
        NBox.MB_TitleFontName = "Ariel"
        NBox.MB_TitleFontBold = True
        NBox.MB_ImageBorderSize = 5
        NBox.MB_ImageBorderColor = Color.Red
        NBox.MB_ImageBorderStyle = BorderStyle.Double
        NBox.MB_ButtonBackColor = Color.Green
        NBox.MB_ButtonBorderColor = Color.Red
        NBox.MB_ButtonBorderWidth = 4
        NBox.MB_ButtonBorderStyle = BorderStyle.Double
        NBox.MB_ButtonForeColor = Color.Yellow
        NBox.MB_ButtonFontBold = True
        NBox.MB_BorderWidth = 5
        NBox.MB_BorderStyle = BorderStyle.Double
        NBox.MB_BorderColor = Color.Honeydew

        ' The box is added to Panel1 before MyScript is called, so it is already in the page's
        ' control tree when its script is requested.
        Panel1.Controls.Add(NBox)
        NBox.MyScript()



        '------------------------
    End Sub

    Private Sub CheckYesNo()
        ' A value other than "Yes", "No" or "Cancel" writes nothing, but the controls are still
        ' re-enabled below.
        If (Request.Form("yesno") = "Yes") Then
            Response.Write("Button - Yes - Selected")
        ElseIf ((Request.Form("yesno") = "No")) Then
            Response.Write("Button - No - Selected")
        ElseIf ((Request.Form("yesno") = "Cancel")) Then
            Response.Write("Button - Cancel - Selected")
        End If
        ' This reverses the SetEnabledAll(False, Me) call made in Button1_Click.
        NBox.SetEnabledAll(True, Me)
    End Sub

End Class
