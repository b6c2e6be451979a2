Imports BackOfficeSettingSQL.BackOfficeSettingSQL
Imports pRoMiSeUtil.pRoMiSeUtil
Imports POSBackOfficeReport.BackOfficeReport
Imports POSDBSQLFront.POSUtilSQL
Imports MySql.Data.MySqlClient
Imports POSMySQL
Imports System.Configuration

Imports POSMySQL.POSControl

Partial Public Class LinkOtherSystem_LinkBuzzeBeeShopSetting
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Lets a user view and edit a BuzzeBees branch ID for each shop (ProductLevel row), reading
    ''' from and writing to MySQL through the shared connection objCnn. Page_Load opens objCnn and
    ''' loads the language table on every request, and on the first request it also fills the labels
    ''' and builds the editable table. cmdSubmit_Click reads back the posted text boxes, saves them
    ''' inside one transaction and then rebuilds the table. Page_Unload closes objCnn after each
    ''' request.
    ''' </summary>
    Private dbUtil As New CDBUtil
    Private objCnn As New MySqlConnection
    Dim staffID As Integer = 1 'staff login ID

    Dim dtLangData As DataTable
    ''' <summary>
    ''' SetTextInLabel always passes this fixed column, so label text does not change with the
    ''' session LangID.
    ''' </summary>
    Dim strLangColumnName As String = "Lang2" 'for Thai

    Dim FormatObject As New FormatClass

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' VB's And/Or evaluate both sides, so the session flag is read even for anonymous users; a
        ' missing flag converts to False. When the check fails, nothing loads, and Page_Unload
        ' still closes the unopened connection.
        If (User.Identity.IsAuthenticated = True And Session("LinkToBuzzeBeeSetting")) _
        Or (ConfigurationManager.AppSettings.Item("ForTestData") = "1") Then 'Test Data
            Try
                objCnn = dbUtil.EstablishConnection
                SetLangaugeDataTable()

                If Page.IsPostBack = False Then
                    SetTextInLabel()
                    dvUpdateText.InnerHtml = ""
                    dvErrorMsg.InnerHtml = ""

                    LoadShopBuzzeBeeBranchID()

                End If
            Catch ex As Exception
                ' Any load failure shows the full exception text in the page instead of throwing.
                dvErrorMsg.InnerHtml = ex.ToString()
            End Try
        End If
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
    End Sub

    Private Sub SetLangaugeDataTable()
        Dim strFolderPath As String = Request.PhysicalApplicationPath
        Dim strFileName As String = "Language09.xml"
        Dim intModuleID As Integer = 9006

        ' A session without a language defaults to language 1.
        If Session("LangID") Is Nothing Then Session("LangID") = 1
        Dim strSesLangCode As String = "lang" & Session("LangID").ToString


        dtLangData = POSBackOfficeReport.BackOfficeReport.GetLanguageDataTable _
                (strFolderPath, strFileName, CStr(intModuleID), 1)
    End Sub

    Private Sub SetTextInLabel()
        ' Each label pairs a numeric entry key in dtLangData with a text passed alongside it; only
        ' the button's text is in Thai.
        lblHeader.Text = GetLanguageText(dtLangData, 1, strLangColumnName, "Link To BuzzeBees Shop Setting")
        lblShopID.Text = GetLanguageText(dtLangData, 5, strLangColumnName, "ID")
        lblShopName.Text = GetLanguageText(dtLangData, 2, strLangColumnName, "Shop Name")
        lblBuzzeBeeBranchID.Text = GetLanguageText(dtLangData, 3, strLangColumnName, "BuzzeBees BranchID")
        lblGoBack.Text = GetLanguageText(dtLangData, 6, strLangColumnName, "Back to Config Setting")

        cmdSubmit.Text = GetLanguageText(dtLangData, 4, strLangColumnName, "บันทึก")

    End Sub


    Private Sub LoadShopBuzzeBeeBranchID()
        Dim sb As New Text.StringBuilder
        Dim i As Integer

        Dim strValue As String
        Dim strTextBoxName As String

        Dim dt As DataTable = ListBuzzeBeeShopConfig(dbUtil, objCnn)

        For i = 0 To dt.Rows.Count - 1
            ' A null branch ID is replaced in the in-memory table only, so HtmlEncode and the
            ' value attribute get an empty string instead of DBNull.
            If IsDBNull(dt.Rows(i).Item("BuzzeBee_BranchID")) Then
                dt.Rows(i).Item("BuzzeBee_BranchID") = ""
            End If

            sb.Append("<tr>")

            strValue = "<td class=""text"" align=""center"">" & dt.Rows(i).Item("ProductLevelID") & "</td>"
            sb.Append(strValue)
            strValue = "<td class=""text"" align=""left"">" & System.Web.HttpUtility.HtmlEncode(dt.Rows(i).Item("ProductLevelCode")) & " : " & System.Web.HttpUtility.HtmlEncode(dt.Rows(i).Item("ProductLevelName")) & "</td>"
            sb.Append(strValue)

            ' The submit handler rebuilds this exact name to find the posted value, so both places
            ' must change together; for example, ProductLevelID 12 gives txtShopBranch_12.
            strTextBoxName = "txtShopBranch_" & dt.Rows(i).Item("ProductLevelID")
            strValue = "<td class=""text""><input type=""text"" name=""" & strTextBoxName & """ value=""" & System.Web.HttpUtility.HtmlEncode(dt.Rows(i).Item("BuzzeBee_BranchID")) & """></td>"
            sb.Append(strValue)
            sb.Append("</tr>")

        Next

        dvShopSetting.InnerHtml = sb.ToString

    End Sub

    '--------------------CommandButton-------------------------------------------------------

    Protected Sub cmdSubmit_Click(sender As Object, e As System.EventArgs) Handles cmdSubmit.Click
        dvUpdateText.InnerText = ""
        dvErrorMsg.InnerHtml = ""

        Dim blnFound As Boolean

        ' This loops over all shops, not just the listed ones. A shop without a matching posted
        ' field is skipped. An emptied box still posts "" and so clears that shop's branch ID.
        Dim dtShop As DataTable = ListAllShopData(dbUtil, objCnn)
        Dim i As Integer
        Dim strTextBoxName As String
        Dim strBuzzeBeeBranchID As String
        Dim dteUpdate As Date
        Dim strUpdateDate As String

        ' A missing StaffID in the session converts to 0.
        Dim intStaffID As Integer = CInt(Session("StaffID"))

        ' The server time is read once, so every updated row and the confirmation message share
        ' one timestamp.
        dteUpdate = GetServerCurrentDateTime(dbUtil, objCnn)
        strUpdateDate = FormatDateTimeForMySQL(dteUpdate)

        ' All updates share this serializable transaction. One failure rolls back every shop,
        ' shows the error and leaves the table as posted.
        Dim myTrans As MySqlTransaction = objCnn.BeginTransaction(IsolationLevel.Serializable)

        Try
            For i = 0 To dtShop.Rows.Count - 1

                strTextBoxName = "txtShopBranch_" & dtShop.Rows(i).Item("ProductLevelID")

                If Request.Form(strTextBoxName) Is Nothing Then
                    strBuzzeBeeBranchID = ""
                    blnFound = False
                Else
                    strBuzzeBeeBranchID = Request.Form(strTextBoxName)
                    blnFound = True
                End If

                If blnFound = True Then
                    UpdateBuzzeBeeShopConfig(dbUtil, objCnn, myTrans, CInt(dtShop.Rows(i).Item("ProductLevelID")), _
                                             strBuzzeBeeBranchID, intStaffID, strUpdateDate)

                End If
            Next

            myTrans.Commit()
        Catch ex As Exception
            myTrans.Rollback()
            dvErrorMsg.InnerHtml = ex.ToString()
            Exit Sub
        End Try

        ' "F" is the current culture's full date and time pattern. The rebuilt table then shows
        ' the saved values.
        dvUpdateText.InnerHtml = "Updated " & dteUpdate.ToString("F") & "<hr size=""0"">"
        LoadShopBuzzeBeeBranchID()
    End Sub

End Class
