' Lets a user pick a line or tube type and an activity, lists the matching detail rows in a
' repeater, and saves a Y/N status for every row. On the first request, Page_Load checks the
' session, fills the line list and loads the details. Changing either dropdown, or clicking
' Search, runs the same detail load again. Save reads each repeater row's checkbox and hidden
' fields and sends the whole list to NurseStationBLL in one call. Results and errors reach the
' user as client scripts that the page registers.
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Globalization

Public Class NS_LinesTubesCareSettings
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' A single helper serves the whole page for the session check, logging to the log file and
    ''' registering scripts.
    ''' </summary>
    Dim _genFun As New GenFunction

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            _genFun.CheckSession()
            If Not IsPostBack Then
                LoadLineDesc()
                LoadLineTubDetls()

            End If
        Catch ex As Exception
            ' The failure is only logged, so the page still renders, and its lists may be left
            ' empty.
            _genFun.AddToLogFile("NSSettings-OnLoad " & ex.Message, Nothing, "", "")
        End Try
    End Sub
    Private Sub LoadLineDesc()

        Dim oDomain As New NurseStationBLL()
        Dim dataTab As DataTable
        Try

            dataTab = oDomain.GetLineDesc()

            ddlLine.DataSource = dataTab
            ' The text and the value are the same column, so SelectedValue is the displayed
            ' description. LoadLineTubDetls depends on this when it queries by value.
            ddlLine.DataTextField = "ltc_MainDesc"
            ddlLine.DataValueField = "ltc_MainDesc"
            ddlLine.DataBind()
        Catch ex As Exception
            _genFun.AddToLogFile("LoadOutLets" & ex.Message, Nothing, "", "")
        End Try
    End Sub
    Private Sub LoadLineTubDetls()
        Try
            Dim oDomain As New NurseStationBLL()
            Dim dataTab As DataTable

            ' The activity is passed by its display text, because ListItem.ToString returns Text,
            ' while the line is passed by its trimmed value. This needs a selected item in
            ' ddlActivi; if there is none, the exception is caught below.
            dataTab = oDomain.GetLineTubeDetl(ddlLine.SelectedValue.Trim, ddlActivi.SelectedItem.ToString)
            ' A null table and a table with zero rows both take the empty branch.
            If dataTab IsNot Nothing AndAlso dataTab.Rows.Count > 0 Then

                rptDetails.DataSource = dataTab

                ' dateload() is registered only when there are rows to work on. The labels are
                ' updated only here, so an empty result leaves them as they were.
                _genFun.RunScript(Me, "dateload();", False)
                lblLineTube.Text = ddlLine.SelectedItem.Text
                lblActivi.Text = ddlActivi.SelectedItem.Text

            Else
                ' The warning is shown only when the request's CallFrom value is "NS". Otherwise
                ' the list is emptied without a message.
                If Request("CallFrom") = "NS" Then
                    _genFun.RunScript(Me, "ShowError('Warning','No data found.');", False)
                End If
                rptDetails.DataSource = Nothing
            End If
            ' Binding runs in both branches, so an empty result also clears rows that were shown
            ' before.
            rptDetails.DataBind()

        Catch ex As Exception
            _genFun.AddToLogFile("LoadLineTubDetls " & ex.Message, Nothing, "", "")
            _genFun.RunScript(Me, "ShowError('Error','Failed to load data');", False)
            ' The rows left from the previous search must not be saved under the new choice.
            rptDetails.DataSource = Nothing
            rptDetails.DataBind()
        End Try
    End Sub
    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        LoadLineTubDetls()
    End Sub
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Save()
    End Sub
    Protected Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        RunScript("window.close();")
    End Sub
    Public Sub Save()
        Dim lstlinetubesett As New List(Of NurseLineTubeSett)
        Dim oDomain As New NurseStationBLL
        Dim linetube As New NurseLineTube
        Try

            linetube.ltc_maindesc = ddlLine.SelectedItem.Text
            linetube.lac_activity = ddlActivi.SelectedItem.Text
            ' The order comes from the activity's value, for example "3" for Monitoring, while
            ' lac_activity keeps its text.
            linetube.lan_order = ddlActivi.SelectedValue
            ' The invariant culture makes sure the "/" and ":" separators match the format passed
            ' to ConvertToDate on any server culture.
            _genFun.ConvertToDate(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture), linetube.lad_entdate, "dd/MM/yyyy HH:mm:ss")
            Dim i As Integer

            With rptDetails
                ' Every row is collected, checked or not. Unchecked rows are saved as "N", not
                ' skipped.
                For i = 0 To rptDetails.Items.Count - 1
                    Dim linetubesett As New NurseLineTubeSett

                    Dim chkbox As HtmlInputCheckBox

                    chkbox = CType(.Items(i).FindControl("chkSelect"), HtmlInputCheckBox)

                    If chkbox.Checked = True Then
                        linetubesett.ltc_status = "Y"
                    Else
                        linetubesett.ltc_status = "N"
                    End If
                    ' The serial number and the entry date come from each row's hidden fields, so
                    ' each saved row keeps its own stored date.
                    linetubesett.ltn_slno = CType(.Items(i).FindControl("hidLtnslno"), HtmlInputHidden).Value
                    linetubesett.lad_entdate = CType(.Items(i).FindControl("hidentdate"), HtmlInputHidden).Value
                    linetube.ltn_slno = linetubesett.ltn_slno
                    linetube.lad_entdate = linetubesett.lad_entdate
                    linetubesett.ltc_maindesc = linetube.ltc_maindesc
                    linetubesett.lac_activity = linetube.lac_activity
                    linetubesett.lan_order = linetube.lan_order
                    lstlinetubesett.Add(linetubesett)
                Next
            End With
            ' When the repeater has no rows, nothing is sent to the save call and no message
            ' appears.
            If lstlinetubesett.Count <> 0 Then
                If oDomain.SaveLineTubeDe(lstlinetubesett) = True Then
                    RunScript("ShowError('Info','Data Saved successfully');")
                Else
                    RunScript("ShowError('Error','Failed to save');")

                End If
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Save " & ex.Message, Nothing, "", "")
            RunScript("ShowError('Error','Failed to save');")
        End Try
    End Sub
    ''' <summary>
    ''' When addScriptTag is True, the script is wrapped in a jQuery document-ready handler so it
    ''' runs after the page has loaded.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The key joins a timestamp to the second with a random number. Two scripts in the same
        ' request then normally get different keys, so the second is not dropped as a duplicate
        ' registration.
        ScriptManager.RegisterClientScriptBlock(Me, [GetType](), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)
    End Sub

    Protected Sub ddlLine_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlLine.SelectedIndexChanged

        ' Each branch rebuilds the same four activities. "Peripheral Line" alone gets "Insertion"
        ' (value 1). Every other text, including ones not listed, gets "Assisted for Insertion"
        ' (value 2). Monitoring, Discontinued and Removal share the values 3, 4 and 5.
        If ddlLine.SelectedItem.Text = "Peripheral Line" Then
            ddlActivi.Items.Clear()
            ddlActivi.Items.Insert(0, New ListItem("Insertion", "1"))
            ddlActivi.Items.Insert(1, New ListItem("Monitoring", "3"))
            ddlActivi.Items.Insert(2, New ListItem("Discontinued", "4"))
            ddlActivi.Items.Insert(3, New ListItem("Removal", "5"))
        ElseIf ddlLine.SelectedItem.Text = "Arterial Line" Then
            ddlActivi.Items.Clear()
            ddlActivi.Items.Insert(0, New ListItem("Assisted for Insertion", "2"))
            ddlActivi.Items.Insert(1, New ListItem("Monitoring", "3"))
            ddlActivi.Items.Insert(2, New ListItem("Discontinued", "4"))
            ddlActivi.Items.Insert(3, New ListItem("Removal", "5"))
        ElseIf ddlLine.SelectedItem.Text = "Central Venous Lines" Then
            ddlActivi.Items.Clear()
            ddlActivi.Items.Insert(0, New ListItem("Assisted for Insertion", "2"))
            ddlActivi.Items.Insert(1, New ListItem("Monitoring", "3"))
            ddlActivi.Items.Insert(2, New ListItem("Discontinued", "4"))
            ddlActivi.Items.Insert(3, New ListItem("Removal", "5"))
        ElseIf ddlLine.SelectedItem.Text = "Urinary cathetral" Then
            ddlActivi.Items.Clear()
            ddlActivi.Items.Insert(0, New ListItem("Assisted for Insertion", "2"))
            ddlActivi.Items.Insert(1, New ListItem("Monitoring", "3"))
            ddlActivi.Items.Insert(2, New ListItem("Discontinued", "4"))
            ddlActivi.Items.Insert(3, New ListItem("Removal", "5"))
        ElseIf ddlLine.SelectedItem.Text = "Drains/ Tubes" Then
            ddlActivi.Items.Clear()
            ddlActivi.Items.Insert(0, New ListItem("Assisted for Insertion", "2"))
            ddlActivi.Items.Insert(1, New ListItem("Monitoring", "3"))
            ddlActivi.Items.Insert(2, New ListItem("Discontinued", "4"))
            ddlActivi.Items.Insert(3, New ListItem("Removal", "5"))
        ElseIf ddlLine.SelectedItem.Text = "Endotracheal Tube Care" Then
            ddlActivi.Items.Clear()
            ddlActivi.Items.Insert(0, New ListItem("Assisted for Insertion", "2"))
            ddlActivi.Items.Insert(1, New ListItem("Monitoring", "3"))
            ddlActivi.Items.Insert(2, New ListItem("Discontinued", "4"))
            ddlActivi.Items.Insert(3, New ListItem("Removal", "5"))
        Else
            ddlActivi.Items.Clear()
            ddlActivi.Items.Insert(0, New ListItem("Assisted for Insertion", "2"))
            ddlActivi.Items.Insert(1, New ListItem("Monitoring", "3"))
            ddlActivi.Items.Insert(2, New ListItem("Discontinued", "4"))
            ddlActivi.Items.Insert(3, New ListItem("Removal", "5"))
        End If
        ' After the rebuild no item is chosen, and DropDownList then reports the first item as
        ' selected. The reload therefore queries Insertion or Assisted for Insertion.
        LoadLineTubDetls()
    End Sub
    Protected Sub ddlActivi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlActivi.SelectedIndexChanged
        ' The label is set here as well because LoadLineTubDetls updates it only when rows are
        ' found.
        lblActivi.Text = ddlActivi.SelectedItem.Text
        LoadLineTubDetls()
    End Sub
End Class
