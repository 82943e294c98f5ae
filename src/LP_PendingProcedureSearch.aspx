<%@ Page AutoEventWireup="false" CodeBehind="LP_PendingProcedureSearch.aspx.vb" Inherits="LP_PendingProcedureSearch" %>

<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <title>Pending Procedure Search</title>
    <script type="text/javascript">
        // Fills hidHeight with the number of grid rows that fit the window.
        function dateload() {
            if (document.readyState == 'loading') {
                document.addEventListener('DOMContentLoaded', dateload);
                return;
            }
            document.getElementById('hidHeight').value = Math.floor((window.innerHeight - 200) / 25);
        }
        function ShowError(title, message) {
            alert(title + ': ' + message);
        }
    </script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <asp:UpdateProgress ID="divLoadMessage" runat="server" AssociatedUpdatePanelID="UpdatePanel1">
            <ProgressTemplate>Loading...</ProgressTemplate>
        </asp:UpdateProgress>
        <input type="hidden" id="hidHeight" runat="server" />
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                From <asp:TextBox ID="txtFrom" runat="server" placeholder="dd/MM/yyyy" />
                To <asp:TextBox ID="txtTo" runat="server" placeholder="dd/MM/yyyy" />
                <span id="Span4" runat="server">Patient No</span> <input type="text" id="txtPatientNo" runat="server" />
                <span id="Span5" runat="server">Patient Name</span> <input type="text" id="txtPatientName" runat="server" />
                <span id="Span1" runat="server">MRN</span> <input type="text" id="txtMrnId" runat="server" />
                <input type="hidden" id="hdgrowscount" runat="server" />
                <asp:Button ID="BtnShow" runat="server" Text="Show" />
                <asp:Button ID="btnClear" runat="server" Text="Clear" />
                <asp:GridView ID="rptProcedureSearch" runat="server" AutoGenerateColumns="false" AllowPaging="true">
                    <Columns>
                        <asp:BoundField DataField="prc_reqno" HeaderText="Request No" />
                        <asp:BoundField DataField="prd_date" HeaderText="Date" DataFormatString="{0:dd/MM/yyyy}" />
                        <asp:BoundField DataField="pt_no" HeaderText="Patient No" />
                        <asp:BoundField DataField="ptc_ptname" HeaderText="Patient Name" />
                        <asp:BoundField DataField="ptc_refclinicptno" HeaderText="MRN" />
                        <asp:BoundField DataField="prc_procname" HeaderText="Procedure" />
                    </Columns>
                </asp:GridView>
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
