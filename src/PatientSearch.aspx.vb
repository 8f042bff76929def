Imports System.Web.UI
Imports System.int32
Imports System.Web.Script.Serialization
Imports CylazaFx40.Mediware.CAS.Core.CasEnum
Imports CylazaFx40.Mediware.CAS.Core.ApplicationException
Imports CylazaFx40.Mediware.CAS.Domain.Master
Imports CylazaFx40.Mediware.CAS.Domain.General
Imports CylazaFx40.Mediware.CAS.Domain
Imports CylazaFx40.Mediware.CAS.Domain.FrontDesk
Imports CylazaFx40.Mediware.CAS.Core.Utils
Imports CylazaFx40.Mediware.CAS.Domain.Billing


Partial Public Class FrontDesk_PatientSearch
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Common.js is registered on every request, postbacks included. The lists are filled only on
    ''' the first load, and the page opens with the search form showing and the column check boxes
    ''' hidden.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClientScript.RegisterClientScriptInclude(Me.GetType(), "Common", ResolveUrl("~/js/Common.js"))
        If IsPostBack Then Return
        ' FillList puts a blank item first in each list, so index 0 is the blank choice that
        ' btnClear goes back to.
        FillList(cmbSalutation, MasterList.GetSalutations())
        FillList(cmbOrganization, MasterList.GetOrganisations())
        FillList(cmbRegion, MasterList.GetRegions())
        FillList(cmbReligion, MasterList.GetReligions())
        FillList(cmbOccupation, MasterList.GetOccupations())
        ShowResults(False)
        ShowColumnBoxes(False)
    End Sub

    Protected Sub btnPatientSearch_Click(sender As Object, e As EventArgs) Handles btnPatientSearch.Click
        ' The name is trimmed before the check. An empty name passes, one or two characters stop
        ' the search with an alert, and three or more search. For example, " ab " counts as 2 and
        ' is rejected.
        If txtPatientName.Value.Trim().Length > 0 AndAlso txtPatientName.Value.Trim().Length < 3 Then
            ShowMessage("Patient Name: 3 characters are needed to search.")
            Return
        End If
        ' A new search starts on its first page, not on the page left from the previous result.
        grdPatients.PageIndex = 0
        BindPatients()
        ShowResults(True)
    End Sub

    Protected Sub grdPatients_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles grdPatients.PageIndexChanging
        ' The grid's data source is not kept across postbacks, so each page change runs the search
        ' again with the form's current values.
        grdPatients.PageIndex = e.NewPageIndex
        BindPatients()
    End Sub

    ''' <summary>
    ''' Only the inputs and the grid are reset. The shown panel and the column choices stay as they
    ''' are.
    ''' </summary>
    Protected Sub btnClear_ServerClick(sender As Object, e As EventArgs) Handles btnClear.ServerClick
        For Each box In {txtPatientID, txtPatientName, txtPhone, txtAddress, txtMobile, txtNationalID,
                         txtNationality, txtEmail, txtEmployeeID}
            box.Value = ""
        Next
        For Each list In {cmbSalutation, cmbOrganization, cmbRegion, cmbReligion, cmbOccupation}
            list.SelectedIndex = 0
        Next
        grdPatients.DataSource = Nothing
        grdPatients.DataBind()
    End Sub

    Protected Sub imgViewSearch_ServerClick(sender As Object, e As EventArgs) Handles imgViewSearch.ServerClick
        ' This goes back to the form without clearing the grid or the inputs.
        ShowResults(False)
    End Sub

    Protected Sub btnViewColumn_ServerClick(sender As Object, e As EventArgs) Handles btnViewColumn.ServerClick
        ' btndivok's visibility serves as the open or closed state of the column chooser.
        ShowColumnBoxes(Not btndivok.Visible)
    End Sub

    Protected Sub btnOK_ServerClick(sender As Object, e As EventArgs) Handles btnOK.ServerClick
        Dim boxes = ColumnBoxes
        ' Entry i of ColumnBoxes sets column i. Nothing entries leave their column's visibility
        ' unchanged.
        For i = 0 To boxes.Length - 1
            If boxes(i) IsNot Nothing Then grdPatients.Columns(i).Visible = boxes(i).Checked
        Next
        ShowColumnBoxes(False)
        ' When the result list is showing, the search runs again and the grid is bound with the
        ' new column set. While the form is showing, nothing is rebound.
        If SearchListDiv.Visible Then BindPatients()
    End Sub

    Protected Sub btnExportExcel_ServerClick(sender As Object, e As EventArgs) Handles btnExportExcel.ServerClick
        ' Column visibility is copied by index, so grddummypsearch needs at least as many columns
        ' as grdPatients.
        For i = 0 To grdPatients.Columns.Count - 1
            grddummypsearch.Columns(i).Visible = grdPatients.Columns(i).Visible
        Next
        ' Paging is turned off and the hidden style is removed, so the rendered table holds every
        ' matching row and is not hidden.
        grddummypsearch.AllowPaging = False
        grddummypsearch.Style.Remove("display")
        grddummypsearch.DataSource = SearchPatients()
        grddummypsearch.DataBind()
        Using writer As New StringWriter(), html As New HtmlTextWriter(writer)
            grddummypsearch.RenderControl(html)
            ' Clearing first leaves only the table's HTML in the response, sent under an Excel
            ' content type with an .xls name. Response.End then stops the rest of the page.
            Response.Clear()
            Response.ContentType = "application/vnd.ms-excel"
            Response.AddHeader("Content-Disposition", "attachment; filename=PatientSearch.xls")
            Response.Write(writer.ToString())
            Response.End()
        End Using
    End Sub

    ' The export renders grddummypsearch on its own, outside the form.
    Public Overrides Sub VerifyRenderingInServerForm(control As Control)
    End Sub

    ' The check box of each of grdPatients' columns, by the column's index: Sl# and Info have none.
    Private ReadOnly Property ColumnBoxes As HtmlInputCheckBox()
        Get
            ' Positions must follow grdPatients' column order. Index 0 and index 18 have no box.
            Return {Nothing, ptId, ptName, ptGender, ptDbo, ptAdd, ptPh, ptMob, ptEmail, ptNat, ptnaid, ptLocAdd,
                    ptEid, ptBg, ptOcu, ptRelg, ptReg, ptLasdoc, Nothing, ptOrg, chkGuardian}
        End Get
    End Property

    Private Sub ShowColumnBoxes(show As Boolean)
        ' btndivok is shown and hidden together with the boxes.
        btndivok.Visible = show
        For Each box In ColumnBoxes
            If box IsNot Nothing Then box.Visible = show
        Next
    End Sub

    ' The search form, or in its place the result list with the bottom bar.
    Private Sub ShowResults(show As Boolean)
        PatientSearch.Visible = Not show
        SearchListDiv.Visible = show
        ' Removed first: Mono's style collection keeps the value of an earlier postback otherwise.
        divdemmy.Style.Remove("display")
        ' The same value is also set in the browser by the startup script below.
        divdemmy.Style("display") = If(show, "block", "none")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "divdemmy",
            "document.getElementById('divdemmy').style.display = '" & divdemmy.Style("display") & "';", True)
    End Sub

    Private Sub ShowMessage(message As String)
        ' Serializing the message gives a quoted and escaped JavaScript string, so quotes in the
        ' text cannot break the script.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "message",
            "alert(" & New JavaScriptSerializer().Serialize(message) & ");", True)
    End Sub

    Private Sub BindPatients()
        grdPatients.DataSource = SearchPatients()
        grdPatients.DataBind()
    End Sub

    Private Function SearchPatients() As DataTable
        ' Text inputs are trimmed. The list values are passed as selected, and the blank first
        ' item gives "".
        Return Patient.Search(txtPatientID.Value.Trim(), txtPatientName.Value.Trim(), txtPhone.Value.Trim(),
                              cmbSalutation.Value, txtAddress.Value.Trim(), txtMobile.Value.Trim(),
                              txtNationalID.Value.Trim(), txtNationality.Value.Trim(), txtEmail.Value.Trim(),
                              txtEmployeeID.Value.Trim(), cmbOrganization.Value, cmbRegion.Value,
                              cmbReligion.Value, cmbOccupation.Value)
    End Function

    Private Shared Sub FillList(list As HtmlSelect, rows As DataTable)
        list.DataSource = rows
        list.DataTextField = "NAME"
        list.DataValueField = "ID"
        list.DataBind()
        ' The blank item is inserted after DataBind, because binding replaces the list's items.
        ' The rows must have NAME and ID columns.
        list.Items.Insert(0, New ListItem("", ""))
    End Sub

End Class
