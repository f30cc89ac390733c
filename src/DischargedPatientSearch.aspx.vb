' Lists inpatients discharged between two typed dates. The search handler parses both text boxes
' exactly, queries admissions joined to patient, doctor and bed rows, fills the page's result
' table and binds it to the repeater. Clearing empties the boxes and rebinds that same table.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Data

Partial Public Class IP_DischargedPatientSearch
    Inherits System.Web.UI.Page
    Dim GF As New GenFunction

    ''' <summary>
    ''' Created anew with each request, so it holds rows only after butsearch_Click fills it in that
    ''' same postback; otherwise binding it shows an empty list.
    ''' </summary>
    Dim ResultTable As New DataTable

    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents txtfrom As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtto As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents butsearch As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnClear As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtLoad As Global.System.Web.UI.WebControls.Button
    Protected WithEvents hiddenipno As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents rptpat As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' From and To as the page writes them: TodayDate()'s text, or the date picker's (dd/MM/yy in jQuery UI).
    ''' </summary>
    Private Shared ReadOnly DateFormats As String() = {"dd/MM/yyyy", "dd/MMMM/yyyy"}

    Protected Sub butsearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butsearch.Click
        Dim FromDate, ToDate As Date
        ' Both boxes must match a listed format under the invariant culture; if either fails, no
        ' query runs and the repeater is bound to the empty table.
        If Date.TryParseExact(txtfrom.Text, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, FromDate) AndAlso
           Date.TryParseExact(txtto.Text, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, ToDate) Then
            Using Con As New SqlConnection(ConfigurationManager.ConnectionStrings("ConnectionString").ConnectionString)
                Dim Cmd As New SqlCommand("SELECT I.IP_NO, I.PT_NO, I.IPD_DATE, I.IPD_DISC, P.PtPhoto, P.Photo, I.DO_CODE, P.SAC_ALIAS, P.PTC_PTNAME, D.doc_name, I.BDC_NO, B.NSC_ALIAS, B.RMC_OCCUPBY" &
                    " FROM InPatient I JOIN Patient P ON P.PT_NO = I.PT_NO LEFT JOIN Doctor D ON D.DO_CODE = I.DO_CODE LEFT JOIN Bed B ON B.BDC_NO = I.BDC_NO" &
                    " WHERE I.IPD_DISC >= @FromDate AND I.IPD_DISC < @ToDate ORDER BY I.IPD_DISC", Con)
                Cmd.Parameters.Add("@FromDate", SqlDbType.DateTime).Value = FromDate
                ' The upper bound is exclusive, so adding a day keeps the whole To day: a To of
                ' the 5th covers discharges up to midnight at the start of the 6th.
                Cmd.Parameters.Add("@ToDate", SqlDbType.DateTime).Value = ToDate.AddDays(1)
                Dim Da As New SqlDataAdapter(Cmd)
                Da.Fill(ResultTable)
            End Using
        End If
        rptpat.DataSource = ResultTable
        rptpat.DataBind()
    End Sub

    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        txtfrom.Text = ""
        txtto.Text = ""
        ' ResultTable is never filled in this handler, so this binding empties the list.
        rptpat.DataSource = ResultTable
        rptpat.DataBind()
    End Sub

End Class
