<%@ Page Language="VB" AutoEventWireup="false" CodeFile="DischargedPatientSearch.aspx.vb" Inherits="IP_DischargedPatientSearch" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=0">
    <title>Discharged Patient Search</title>
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />
    <style type="text/css">
        .Selectedrow td
        {
        background-color:lightgrey; 
        }
    </style>
    
    <script src="../../jqueryui/js/jquery-1.9.0.min.js" type="text/javascript"></script>
    <script src="../../jquery/jquery.dataTables.min.js" type="text/javascript"></script>
    <script src="../../jqueryui/js/jquery-ui-1.10.0.min.js" type="text/javascript"></script>
    <script src="../JS/GeneralFunctions.js" type="text/javascript"></script>
    <script src="../JS/EMRPatientRecords.js" type="text/javascript"></script>
    <script type="text/javascript">

        var ShortcutKey = '<%= HttpUtility.JavaScriptStringEncode(Request("DoCode")) %>'

        $(document).ready(function () {
            $("#<%= txtfrom.ClientID %>").val(TodayDate());
            $("#<%= txtto.ClientID %>").val(TodayDate());
            $('#<%= txtfrom.ClientID %>').datepicker({ dateFormat: 'dd/MM/yy' });
            $('#<%= txtto.ClientID %>').datepicker({ dateFormat: 'dd/MM/yy' });
            $("#<%= butsearch.ClientID %>").click(function () {
            });
        });

        function PatientDetailsDisplay(CurrentRow) {
            Load_Pat_Details(CurrentRow);
            LoadCalendarControl();
        }

        $('#hdnipnum').val();

    </script>
</head>
<body>
    <form id="form1" runat="server">
   
     <asp:ScriptManager ID="ScriptManager1" runat="server">

     </asp:ScriptManager>
   
            
                
     <asp:UpdatePanel ID="UpdatePanel1" runat="server">
     <ContentTemplate>
  
       <div id="SummaryDiv" style="width:100%;box-sizing:border-box;margin-top:40px;padding:4px;" >
         <asp:UpdateProgress ID="divLoadMessage" runat="server">
                <ProgressTemplate>
                    <div class="divNormalMessage">
                        Processing.. Please Wait...
                    </div>
                </ProgressTemplate>
            </asp:UpdateProgress>
         <table>
            <tr>
            <td>
                From
                    </td>
                    <td> 
                        <asp:TextBox ID="txtfrom" runat="server" TabIndex="1" Style="width: 100px;"></asp:TextBox>
                       </td>
                   <td>
                    To
                      <asp:TextBox ID="txtto" runat="server" TabIndex="2" Style="width: 100px;"></asp:TextBox>
                       </td>
                   <td>
                   <asp:Button ID="butsearch" runat="server" AccessKey="R" Text="Search [Alt+R]" 
                           class="NewButton"/>
               </td>
                <td>
                   <asp:Button ID="btnClear" runat="server" AccessKey="C" Text="Clear [Alt+C]" 
                           class="NewButton"/>
               </td>
               </tr>
                   
                   <asp:Button ID="BtLoad" runat="server" Text="Button" style="display: none;" />
                   
                   <asp:HiddenField ID="hiddenipno" runat="server" />
 </table>
     </div>
    
   
   
     <div id="divBorder" class="LGBorder" style=" width: 100%; color: Black;box-sizing: border-box;padding: 4px;margin-top:2px; ">
     <asp:Repeater ID="rptpat" runat="server">
     <HeaderTemplate>
    <table id="tblpatlist" style="width: 100%;">
    <thead>
    <th class="DJDmath">
    s.No
    </th>
    <th class="DJDName">
    Regn NO
    </th>
    <th class="DJDName">
    Ip No
    </th>
    <th class="DJDName">
    Admit Date
    </th>
      <th class="DJDDate">
      Discharge Date
    </th>
     <th class="DJDName">
    Patient Name
    </th>
     <th>
    Doctor Name
    </th>
     <th>
   Room
    </th>
     <th>
   NSDC
    </th>
     <th>
   Nursing Station
    </th>
     <th>
   Occupied By
    </th>
      <th style="display: none;">
   WickOrderNo
    </th>
     <th style="display: none;">
   WickPharmacyName
    </th>
      <th style="display: none;">
   WickIssueDate
    </th>
    
     
    </thead>
     </HeaderTemplate>
     <ItemTemplate>
    <tr  class="Selectedrow" > 
    <td><%# Container.ItemIndex + 1 %></td>
     <td >        
       
    

           <%# If(Not IsDBNull(Container.DataItem("IPD_DATE")), New GenFunction().GetDateString(Container.DataItem("IPD_DATE"), "dd/MM/yyyy hh:mm tt"), "") %> 


         <input type="hidden" id="hdnipnum" runat="server" value='<%# Container.DataItem("IP_NO") %>' />
     </td>
      <td >
        
           <%# If(Not IsDBNull(Container.DataItem("IPD_DISC")), New GenFunction().GetDateString(Container.DataItem("IPD_DISC"), "dd/MM/yyyy hh:mm tt"), "") %> 
     </td>
     <td>
         <asp:Label ID="lblpatno" runat="server" Text='<%# Container.DataItem("PT_NO") %>'></asp:Label>
     </td>
     <td class="PInfoTd" style=" max-width: 100px; text-overflow: ellipsis; overflow: hidden;">
       <img id="imgPatient" class="PLink" style="width: 20px;" src='<%# IIf(Eval("PtPhoto").ToString() = "", "../Img/nophoto.png", Eval("Photo") & "/" & Eval("PtPhoto")) %>'
                                            data-ptno='<%# Eval("PT_NO") %>' data-docode='<%# Eval("DO_CODE") %>' alt="" />
         <asp:Label ID="lblpatname" runat="server" ToolTip='<%# Container.DataItem("SAC_ALIAS").ToString().Replace(".", "") & ". " & Container.DataItem("PTC_PTNAME") %>' Text='<%# Container.DataItem("SAC_ALIAS").ToString().Replace(".", "") & ". " & Container.DataItem("PTC_PTNAME") %>'></asp:Label>
     </td>
     <td style=" max-width: 100px; text-overflow: ellipsis; overflow: hidden;" >
         <asp:Label ID="lbldocname" runat="server" ToolTip='<%# Container.DataItem("doc_name").ToString().Replace("..", ".") %>' Text='<%# Container.DataItem("doc_name").ToString().Replace("..", ".") %>'></asp:Label>
     </td>
     <td>
          <asp:Label ID="lblbed" runat="server" Text='<%# Container.DataItem("BDC_NO") %>'></asp:Label>
     </td>
     <td>
          <asp:Label ID="lblward" runat="server" Text='<%# Container.DataItem("NSC_ALIAS") %>'></asp:Label>
     </td>
     <td>
          <asp:Label ID="lbloccupied" runat="server" Text='<%# Container.DataItem("RMC_OCCUPBY") %>'></asp:Label>
     </td>
     
    </tr>
    </ItemTemplate>
     <FooterTemplate>
    </table>
    </FooterTemplate>
    </asp:Repeater>
      
    </div>
     </ContentTemplate>
     <Triggers>
        <asp:AsyncPostBackTrigger ControlID="BtLoad" EventName="Click" />
     </Triggers>
     </asp:UpdatePanel>
    <div class="Spacerdiv"></div>
                
                              
    </form>
</body>
</html>
