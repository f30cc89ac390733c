Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Data

Partial Public Class IP_DischargedPatientSearch
    Inherits System.Web.UI.Page
    Dim GF As New GenFunction

    ''' <summary>
    ''' Each request gets a new page, so this table starts empty on every postback.
    ''' </summary>
    Dim ResultTable As New DataTable

    ''' <summary>
    ''' The generated page class assigns these while building its controls, so each name must match
    ''' its markup ID.
    ''' </summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents txtfrom As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtto As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents butsearch As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnClear As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Hidden button whose Click is the panel's only declared async trigger, bound by the ID
    ''' "BtLoad".
    ''' </summary>
    Protected WithEvents BtLoad As Global.System.Web.UI.WebControls.Button
    Protected WithEvents hiddenipno As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents rptpat As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
