Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' These run against the page that start.sh serves, with the sample rows of db/schema.sql: today
''' Coffee and Cake are sold at the Main Shop and Crisps at the Second Shop, last year Tea on 30 June
''' and Bread on 1 July.
''' </summary>
Public Class ProductNotActiveTests
  Private Const PageUrl As String = "http://localhost:8080/ProductNotActive.aspx"
  Private Shared ReadOnly Client As New HttpClient()
  Private Shared ReadOnly LastYear As String = (Now.Year - 1).ToString

  Private Shared Function GetPage() As String
    Return Client.GetStringAsync(PageUrl).Result
  End Function

  Private Shared Function Options(ByVal Html As String, ByVal ListName As String) As List(Of String)
    Dim list As String = Regex.Match(Html, "<select name=""" & ListName & """.*?</select>", RegexOptions.Singleline).Value
    Return Regex.Matches(list, "<option( selected=""selected"")? value=""([^""]*)"">([^<]*)</option>").
      Select(Function(m) If(m.Groups(1).Success, "*", "") & m.Groups(2).Value & " " & m.Groups(3).Value).ToList
  End Function

  ''' <summary>
  ''' This posts the form back as a browser does, with the Show button, and reads the grid: each
  ''' bold blue header row spanning three cells gives a line "group: code name, code name" of the
  ''' product rows below it, in code order.
  ''' </summary>
  Private Shared Function Show(ByVal ParamArray Fields() As String) As List(Of String)
    Dim form As New Dictionary(Of String, String)
    For Each m As Match In Regex.Matches(GetPage(), "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
      form(m.Groups(1).Value) = m.Groups(2).Value
    Next
    form("ddlProductLevel") = "2"
    form("ddlProductGroupID") = "-1"
    For Each name As String In {"ddlMonth", "ddlStartMonthByBetween", "ddlEndMonthByBetween"}
      form(name) = Now.Month.ToString
    Next
    For Each name As String In {"ddlYearByMonth", "ddlStartYearByBetween", "ddlEndYearByBetween", "DDlYear"}
      form(name) = Now.Year.ToString
    Next
    For i As Integer = 0 To Fields.Length - 1 Step 2
      form(Fields(i)) = Fields(i + 1)
    Next
    form("BtnShowData") = "Show"
    Dim answer As String = Client.PostAsync(PageUrl, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
    Assert.Contains("<span id=""LblError""></span>", answer)
    Dim grid As String = Regex.Match(answer, "<table[^>]*id=""gvProductNotActive"".*?</table>", RegexOptions.Singleline).Value
    Dim groups As New List(Of List(Of String))
    For Each row As Match In Regex.Matches(grid, "<tr( style=""color:Blue;font-weight:bold;"")?>\s*(<td( colspan=""3"")?.*?)</tr>", RegexOptions.Singleline)
      Dim cells = Regex.Matches(row.Groups(2).Value, "<td[^>]*>(.*?)</td>").Select(Function(c) c.Groups(1).Value.Replace("&nbsp;", ""))
      If row.Groups(1).Success AndAlso row.Groups(3).Success Then
        groups.Add(New List(Of String) From {cells(0).Replace("ProductGroupName : ", "") & ":"})
      Else
        groups.Last.Add(String.Join(" ", cells))
      End If
    Next
    Return groups.Select(Function(g) (g(0) & " " & String.Join(", ", g.Skip(1).Order)).TrimEnd).ToList
  End Function

  <Fact>
  Public Sub PageOpensWithItsListsFilled()
    Dim html As String = GetPage()
    Assert.Equal({"2 Main Shop", "3 Second Shop"}, Options(html, "ddlProductLevel"))
    Assert.Equal({"-1 -- Select ProductGroup --", "1 Drinks", "2 Food", "4 Snacks"}, Options(html, "ddlProductGroupID"))
    For Each name As String In {"ddlYearByMonth", "ddlStartYearByBetween", "ddlEndYearByBetween", "DDlYear"}
      Assert.Equal(Enumerable.Range(Now.Year - 1, 4).Select(Function(y) If(y = Now.Year, "*", "") & y & " " & y), Options(html, name))
    Next
    For Each name As String In {"ddlMonth", "ddlStartMonthByBetween", "ddlEndMonthByBetween"}
      Dim months = Options(html, name)
      Assert.Equal(12, months.Count)
      Assert.Equal("*" & Now.Month & " " & MonthName(Now.Month), months(Now.Month - 1))
      Assert.Single(months, Function(m) m.StartsWith("*"))
    Next
  End Sub

  ''' <summary>
  ''' Only transaction status 2 or 11 with order status 1 or 5 at the chosen shop counts as sold:
  ''' Cola (transaction status 3), Bun (order status 2) and Juice (shop 3) stay listed. Deleted
  ''' groups, departments and products are never listed. At another level, its own sales count.
  ''' </summary>
  <Fact>
  Public Sub MonthListsWhatSoldNothingThatMonthUnderItsGroup()
    Assert.Equal({"Drinks: D02 Tea, D03 Cola, D04 Juice", "Food: F01 Bread, F05 Bun", "Snacks:"}, Show("Period", "RdBtnMonth"))
    Assert.Equal({"Drinks:", "Food:", "Snacks: S02 Nuts"}, Show("Period", "RdBtnMonth", "ddlProductLevel", "3"))
  End Sub

  <Fact>
  Public Sub MonthCountsASaleOnItsLastDayButNotOneOnTheNextDay()
    Assert.Equal({"Drinks: D01 Coffee, D03 Cola, D04 Juice", "Food: F01 Bread, F02 Cake, F05 Bun", "Snacks:"},
                 Show("Period", "RdBtnMonth", "ddlMonth", "6", "ddlYearByMonth", LastYear))
  End Sub

  <Fact>
  Public Sub BetweenRunsFromTheFirstOfTheStartMonthToTheLastDayOfTheEndMonth()
    Assert.Equal({"Drinks: D01 Coffee, D03 Cola, D04 Juice", "Food: F01 Bread, F02 Cake, F05 Bun", "Snacks:"},
                 Show("Period", "RdBtnBetween", "ddlStartMonthByBetween", "5", "ddlStartYearByBetween", LastYear,
                      "ddlEndMonthByBetween", "6", "ddlEndYearByBetween", LastYear))
    Assert.Equal({"Drinks: D01 Coffee, D02 Tea, D03 Cola, D04 Juice", "Food: F02 Cake, F05 Bun", "Snacks:"},
                 Show("Period", "RdBtnBetween", "ddlStartMonthByBetween", "7", "ddlStartYearByBetween", LastYear,
                      "ddlEndMonthByBetween", "12", "ddlEndYearByBetween", LastYear))
  End Sub

  <Fact>
  Public Sub YearCoversTheWholeYear()
    Assert.Equal({"Drinks: D01 Coffee, D03 Cola, D04 Juice", "Food: F02 Cake, F05 Bun", "Snacks:"}, Show("Period", "RdBtnYear", "DDlYear", LastYear))
  End Sub

  <Fact>
  Public Sub AChosenGroupListsOnlyThatGroup()
    Assert.Equal({"Food: F01 Bread, F05 Bun"}, Show("Period", "RdBtnMonth", "ddlProductGroupID", "2"))
  End Sub

  <Fact>
  Public Sub APeriodWithNoSalesListsEveryProductOfTheLevel()
    Assert.Equal({"Drinks: D01 Coffee, D02 Tea, D03 Cola, D04 Juice", "Food: F01 Bread, F02 Cake, F05 Bun", "Snacks:"},
                 Show("Period", "RdBtnYear", "DDlYear", (Now.Year + 1).ToString))
  End Sub
End Class
