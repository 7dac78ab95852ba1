<%@ Page %>
<%@ Register TagPrefix="w" Namespace="NewMsgBoxAsp.Welrono.Cyrenex.Web.Controls.UI" Assembly="NewMsgBoxAsp" %>
<html>
<body>
    <form runat="server">
        <hr id="box-unset" />
        <w:MessageBox runat="server" MB_Button="3" MB_Width="9" MB_ButtonWidth="4" MB_Left="30" MB_Top="40" />
        <hr id="box-mode0" />
        <w:MessageBox runat="server" MB_IDYes="m0" MB_Image="d.gif" MB_Width="10" MB_ButtonWidth="5" />
        <hr id="box-mode1" />
        <w:MessageBox ID="box1" runat="server" MB_Button="1" MB_IDYes="m1" />
        <hr id="box-mode4" />
        <w:MessageBox runat="server" MB_Button="4" MB_IDYes="m4" MB_ButtonYesText="Fine" />
        <hr id="box-mode2" />
        <w:MessageBox runat="server" MB_Button="2" MB_IDYes="m2y" MB_IDNo="m2n" MB_ButtonNoText="Stop" />
        <hr id="header-unset" />
        <w:Header runat="server" HEADER_Width="9" />
        <hr id="header-set" />
        <w:Header runat="server" HEADER_Width="10" HEADER_Height="1" HEADER_Image="b.gif" HEADER_AnchorText="Go" />
        <hr id="footer-unset" />
        <w:Footer runat="server" FOOTER_Width="9" />
        <hr id="footer-set" />
        <w:Footer runat="server" FOOTER_Width="10" FOOTER_Height="1" FOOTER_TextLeft="West" />
        <hr id="end" />
    </form>
</body>
</html>
