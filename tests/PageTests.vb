Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports Xunit

' Drives the page over HTTP as served by start.sh, with the shops it needs set up in the database.
Public Class PageTests
    Const strUrl As String = "http://127.0.0.1:8080/LinkBuzzeBeeShopSetting.aspx"
    Const strCnn As String = "Server=localhost;Database=posbackoffice;Uid=posweb;Pwd=posweb;CharSet=utf8mb4"
    Private objClient As New HttpClient

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from these three shops. Only
    ''' shops 2 and 3 have branch IDs.
    ''' </summary>
    Public Sub New()
        Execute("DELETE FROM BuzzeBeeShopConfig; DELETE FROM ProductLevel;" & _
            "INSERT INTO ProductLevel VALUES (1, 'S1', 'Shop <A&B>'), (2, 'S2', 'Shop Two'), (3, 'S3', 'Shop Three');" & _
            "INSERT INTO BuzzeBeeShopConfig (ProductLevelID, BuzzeBee_BranchID) VALUES (2, 'BR2'), (3, 'BR3')")
    End Sub

    Private Function Execute(ByVal strSQL As String) As String
        Using objCnn As New MySqlConnection(strCnn)
            objCnn.Open()
            ' ExecuteScalar returns the first column of the first row. Statements that return no
            ' rows give Nothing.
            Return New MySqlCommand(strSQL, objCnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Posts the form the way a browser would: it loads the page first, then sends back its hidden
    ''' fields and the submit button together with the given fields.
    ''' </summary>
    Private Function Save(ByVal ParamArray strFields() As String) As String
        Dim strPage As String = objClient.GetStringAsync(strUrl).Result
        Dim dicForm As New Dictionary(Of String, String) From {{"cmdSubmit", "บันทึก"}}
        ' Copies the hidden fields whose names start with two underscores. Their values are
        ' decoded because the page HTML-encodes attribute values.
        For Each objMatch As Match In Regex.Matches(strPage, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            dicForm(objMatch.Groups(1).Value) = WebUtility.HtmlDecode(objMatch.Groups(2).Value)
        Next
        ' Arguments come in name, value pairs, so an odd count throws on the missing value.
        For i As Integer = 0 To strFields.Length - 1 Step 2
            dicForm(strFields(i)) = strFields(i + 1)
        Next
        Return objClient.PostAsync(strUrl, New FormUrlEncodedContent(dicForm)).Result.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub OpenListsShopsWithThaiLabels()
        Dim strPage As String = objClient.GetStringAsync(strUrl).Result
        Assert.Contains("<span id=""lblHeader"">ตั้งค่าการเชื่อมต่อร้านค้ากับ BuzzeBees</span>", strPage)
        Assert.Contains("value=""บันทึก""", strPage)
        ' The shop name contains markup characters, so this checks that they are encoded when
        ' shown.
        Assert.Contains(">1</td><td class=""text"" align=""left"">S1 : Shop &lt;A&amp;B&gt;</td>", strPage)
        ' Shop 1 has no config row, so its box is empty.
        Assert.Contains("name=""txtShopBranch_1"" value=""""", strPage)
        Assert.Contains("name=""txtShopBranch_3"" value=""BR3""", strPage)
    End Sub

    <Fact>
    Public Sub OpenShowsLoadError()
        ' Renaming the table makes the page's query fail. Finally restores the table so later
        ' tests still see it.
        Execute("RENAME TABLE BuzzeBeeShopConfig TO BuzzeBeeShopConfigOff")
        Try
            Assert.Contains("<div id=""dvErrorMsg"">MySql.Data.MySqlClient.MySqlException", objClient.GetStringAsync(strUrl).Result)
        Finally
            Execute("RENAME TABLE BuzzeBeeShopConfigOff TO BuzzeBeeShopConfig")
        End Try
    End Sub

    <Fact>
    Public Sub SaveStoresTypedBranchIDs()
        ' The apostrophe and backslash check that the value is stored verbatim. Shop 1 gets a new
        ' row and shop 2 is updated, while shop 3 is not posted.
        Dim strPage As String = Save("txtShopBranch_1", "B'1\x", "txtShopBranch_2", "NEW2")
        Assert.Equal("B'1\x", Execute("SELECT BuzzeBee_BranchID FROM BuzzeBeeShopConfig WHERE ProductLevelID = 1 AND UpdateDate IS NOT NULL"))
        Assert.Equal("NEW2", Execute("SELECT BuzzeBee_BranchID FROM BuzzeBeeShopConfig WHERE ProductLevelID = 2 AND UpdateDate IS NOT NULL"))
        Assert.Equal("BR3", Execute("SELECT BuzzeBee_BranchID FROM BuzzeBeeShopConfig WHERE ProductLevelID = 3"))
        Assert.Contains("<div id=""dvUpdateText"">Updated ", strPage)
        ' The saved value is shown again with the apostrophe encoded as &#39;.
        Assert.Contains("name=""txtShopBranch_1"" value=""B&#39;1\x""", strPage)
        Assert.Contains("name=""txtShopBranch_2"" value=""NEW2""", strPage)
    End Sub

    <Fact>
    Public Sub SaveErrorRollsBackEveryShop()
        ' The 51-character value for shop 3 is rejected with Data too long.
        Dim strPage As String = Save("txtShopBranch_1", "X1", "txtShopBranch_2", "X2", "txtShopBranch_3", New String("x"c, 51))
        ' Shops 1 and 2 keep their old state as well, which shows that the whole save is rolled
        ' back together.
        Assert.Equal("BR2,BR3", Execute("SELECT GROUP_CONCAT(BuzzeBee_BranchID ORDER BY ProductLevelID) FROM BuzzeBeeShopConfig"))
        Assert.Contains("<div id=""dvErrorMsg"">MySql.Data.MySqlClient.MySqlException", strPage)
        Assert.Contains("Data too long", strPage)
    End Sub
End Class
