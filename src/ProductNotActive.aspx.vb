' Lists products at a chosen product level that had no counted sales in a chosen month, range of
' months or year. Each request first stores the connection from getConn.EstablishConnection in
' ObjCnn, and every query passes it to ObjDB.List. The first load fills the dropdowns.
' BtnShowData_Click builds a date range, then SearchProductIDNotActive collects the unsold
' products and ShowData groups them under group header rows. The "Bit" column ("1" for a header,
' "0" for a product) then tells gvProductNotActive_RowDataBound how to lay out each grid row.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DbUtilsModule

Partial Class Reports_ProductNotActive
  Inherits System.Web.UI.Page
  ''' <summary>
  ''' Replaced on every request in Page_Load. Every query method reads it, so none of them can run
  ''' before Page_Load has set it.
  ''' </summary>
  Private ObjCnn As New Odbc.OdbcConnection
  Private ObjDB As New POSMySQL.POSControl.CDBUtil

  Private getConn As New POSMySQL.POSControl.CDBUtil

  Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      ' Sits outside the IsPostBack check so that postbacks also get a connection. Page_Load runs
      ' before control event handlers such as BtnShowData_Click.
      ObjCnn = getConn.EstablishConnection
      If Not IsPostBack Then
        ShowProductLevel()
        ShowProGroup()
        ' Must run before the SelectedValue assignments below. The current year is one of the four
        ' years it adds, so the selections find a matching item.
        Add_Year()
        Me.DDlYear.SelectedValue = Now.Year

        Me.ddlYearByMonth.SelectedValue = Now.Year
        Me.ddlStartYearByBetween.SelectedValue = Now.Year
        Me.ddlEndYearByBetween.SelectedValue = Now.Year

        Add_Month()
        ' Now.Month gives 1–12, the same values Add_Month stores, so the current month is
        ' selected.
        Me.ddlMonth.SelectedValue = Now.Month


        Me.ddlStartMonthByBetween.SelectedValue = Now.Month

        Me.ddlEndMonthByBetween.SelectedValue = Now.Month
      End If

    Catch ex As Exception
      ' Any failure shows the full exception text in LblError instead of the page content.
      LblError.Text = ex.ToString
    End Try
  End Sub



  Private Function SearchProductLevel() As DataTable
    ' Keeps only levels that are not deleted and whose ID is above 1.
    Dim sSQL As String = "Select ProductLevelID,ProductLevelName From productLevel Where Deleted=0 and ProductLevelID>1"
    Dim dt As DataTable = ObjDB.List(sSQL, ObjCnn)
    Return dt

  End Function

  ''' <summary>
  ''' Assigns the result to dt by reference and also returns it.
  ''' </summary>
  Private Function SearchProductLevel(ByVal ProductLevelID As Integer, ByRef dt As DataTable) As DataTable
    Dim sSQL As String
    If ProductLevelID > -1 Then
      sSQL = "Select ProductLevelID,ProductLevelName From productLevel Where Deleted=0 and ProductLevelID>1"
      dt = ObjDB.List(sSQL, ObjCnn)
    Else
      sSQL = "Select ProductLevelID,ProductLevelName From productLevel Where Deleted=0 and ProductLevelID=" & ProductLevelID
      dt = ObjDB.List(sSQL, ObjCnn)
    End If

    Return dt

  End Function

  Private Function SearchProductGroup() As DataTable
    Dim sSQL As String = "select productgroupid,productgroupname"
    sSQL += " from productgroup where deleted =0 order by productgroupName"

    Dim dt As DataTable = ObjDB.List(sSQL, ObjCnn)

    Return dt

  End Function

  ''' <summary>
  ''' A ProductGroupID of -1 drops the group filter. That matches the "-- Select ProductGroup --"
  ''' item, whose value is -1.
  ''' </summary>
  Private Function SearchProductGroup(ByVal ProductGroupID As Integer) As DataTable
    Dim sSQL As String = "select productgroupid,productgroupname"
    sSQL += " from productgroup where deleted =0 "
    If ProductGroupID > -1 Then
      sSQL += " and productgroupid=" & ProductGroupID
    End If
    sSQL += " order by productgroupName"

    Dim dt As DataTable = ObjDB.List(sSQL, ObjCnn)

    Return dt

  End Function

  ''' <summary>
  ''' Uses two queries. The first finds every product sold in the range; the second lists the
  ''' non-deleted products at the level that are not in that set, optionally narrowed to one group
  ''' and ordered by group ID. The result is written to dt by reference and also returned.
  ''' </summary>
  Private Function SearchProductIDNotActive(ByVal ProductLevelID As Integer, ByVal ProductGroupID As Integer, ByVal ShopID As Integer, ByVal startDate As DateTime, ByVal EndDate As DateTime, ByRef dt As DataTable) As DataTable
    Dim sSQL As String
    Dim dtTmp As DataTable
    ' This collects each product sold in the range once. Both date bounds are inclusive. Only
    ' transaction status 2 or 11, order status 1 or 5 and groups at the chosen level count.
    sSQL = "select distinct od.productid from ordertransaction ot, orderdetail od, products p, productdept pd, productgroup pg " & _
                "where ot.computerid=od.computerid and ot.transactionid=od.transactionid and ot.shopid=" & ShopID & " and ot.saledate >=" & DbUtils.FormatDate(startDate) & " and ot.saledate <=" & DbUtils.FormatDate(EndDate) & _
                " and ot.transactionstatusid in (2,11) and od.orderstatusid in (1,5) and p.productid=od.productid and pd.productdeptid=p.productdeptid and pd.productgroupid=pg.productgroupid and pg.productlevelid=" & ProductLevelID
    dtTmp = ObjDB.List(sSQL, ObjCnn)
    Dim StrNotIn As String = ""
    Dim i As Integer


    ' Joins the sold IDs into a comma-separated list. For example, rows with IDs 3, 7 and 9 give
    ' "3,7,9".
    If dtTmp.Rows.Count > 0 Then
      For i = 0 To dtTmp.Rows.Count - 1
        If StrNotIn = "" Then
          StrNotIn = dtTmp.Rows(i).Item("productid").ToString
        Else
          StrNotIn = StrNotIn & "," & dtTmp.Rows(i).Item("productid").ToString
        End If
      Next
    End If

    ' An empty list takes the branch without NOT IN, because "not in()" with nothing inside would
    ' not be valid SQL. The branch without NOT IN lists every product at the level.
    Select Case StrNotIn
      Case ""
        sSQL = "select pg.productgroupid,pg.ProductGroupName,pd.ProductDeptID,pd.ProductDeptCode,pd.productdeptname,p.ProductID,p.ProductCode,p.productname from products p, productdept pd, productgroup pg where p.productdeptid=pd.productdeptid and pd.productgroupid=pg.productgroupid" & _
              " and pg.deleted=0 and pd.deleted=0 and p.deleted=0 and pg.productlevelid=" & ProductLevelID
        Select Case ProductGroupID
          ' An empty case: -1 means all groups, so no group condition is added.
          Case -1
          Case Else
            sSQL += " and pd.productgroupid=" & ProductGroupID
        End Select
        ' ShowData re-groups the rows itself, so this ordering only sets the order of products
        ' within each group.
        sSQL += " order by pg.productgroupid"
        dt = ObjDB.List(sSQL, ObjCnn)
      Case Is <> ""
        sSQL = "select pg.productgroupid,pg.ProductGroupName,pd.ProductDeptID,pd.ProductDeptCode,pd.productdeptname,p.ProductID,p.ProductCode,p.productname from products p, productdept pd, productgroup pg where productid not in(" & StrNotIn & ")" & _
               " and p.productdeptid=pd.productdeptid and pd.productgroupid=pg.productgroupid and pg.deleted=0 and pd.deleted=0 and p.deleted=0 and pg.productlevelid=" & ProductLevelID
        Select Case ProductGroupID
          Case -1
          Case Else
            sSQL += " and pd.productgroupid=" & ProductGroupID
        End Select

        sSQL += " order by pg.productgroupid"
        dt = ObjDB.List(sSQL, ObjCnn)
    End Select

    Return dt
  End Function


  Private Sub ShowProGroup()
    Dim dt As DataTable = SearchProductGroup()
    ' List is -1, so CDbl(-1) > -1 is false and no explicit selection is made. The placeholder
    ' inserted at index 0 is therefore the initial choice.
    AddDataTableIntoCbo(dt, ddlProductGroupID, "productgroupname", "productgroupid", -1, True)
  End Sub
  Private Sub ShowProductLevel()
    Dim dt As DataTable = SearchProductLevel()
    ddlProductLevel.DataTextField = "ProductLevelName"
    ddlProductLevel.DataValueField = "ProductLevelID"
    ddlProductLevel.DataSource = dt

    ddlProductLevel.DataBind()
  End Sub

  Private Sub Add_Month()

    ' Values 1–12 serve both as Now.Month matches and as the month argument of the DateTime
    ' constructor in BtnShowData_Click.
    Dim MonthShow() As String = {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"}
    Dim MonthValue() As Int32 = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12}
    Dim i As Integer

    For i = 0 To 11
      Me.ddlMonth.Items.Add(MonthShow(i))
      ddlMonth.Items.Item(i).Value = MonthValue(i)

      Me.ddlStartMonthByBetween.Items.Add(MonthShow(i))
      ddlStartMonthByBetween.Items.Item(i).Value = MonthValue(i)

      Me.ddlEndMonthByBetween.Items.Add(MonthShow(i))
      ddlEndMonthByBetween.Items.Item(i).Value = MonthValue(i)
    Next
  End Sub
  Private Sub Add_Year()
    Dim i As Integer
    ' A current year Y yields Y-1, Y, Y+1 and Y+2 in each of the four year lists.
    For i = 0 To 3

      ' Item i is the one just added only because the lists start empty. This runs only on the
      ' first load.
      Me.DDlYear.Items.Add(Now.Year + i - 1)
      DDlYear.Items.Item(i).Value = Now.Year + i - 1

      Me.ddlYearByMonth.Items.Add(Now.Year + i - 1)
      ddlYearByMonth.Items.Item(i).Value = Now.Year + i - 1

      Me.ddlStartYearByBetween.Items.Add(Now.Year + i - 1)
      ddlStartYearByBetween.Items.Item(i).Value = Now.Year + i - 1

      Me.ddlEndYearByBetween.Items.Add(Now.Year + i - 1)
      ddlEndYearByBetween.Items.Item(i).Value = Now.Year + i - 1
    Next
  End Sub

  ''' <summary>
  ''' Binds Dt, optionally inserts the placeholder at index 0, then selects an item when List is a
  ''' number above -1. TypeList decides whether List is read as an index or as a value. A
  ''' non-numeric List makes CDbl throw.
  ''' </summary>
  Private Sub AddDataTableIntoCbo(ByVal Dt As DataTable, ByRef Cbo As DropDownList,
                                  ByVal TxtField As String, ByVal IDField As String, ByVal List As String, Optional ByVal AddAll As Boolean = False,
                                  Optional ByVal TypeList As _TypeList = _TypeList.Index)

    Cbo.Items.Clear()
    Cbo.DataTextField = TxtField
    Cbo.DataValueField = IDField
    Cbo.DataSource = Dt
    Cbo.DataBind()
    If AddAll Then
      AddFieldDataInCbo(Cbo, "-- Select ProductGroup --", "-1", 0, False)
    End If

    If Cbo.Items.Count > 0 Then
      If CDbl(List) > -1 Then
        Select Case TypeList
          Case _TypeList.Index
            Cbo.SelectedIndex = CInt(List)
          Case _TypeList.Value
            Cbo.SelectedValue = List
        End Select
      End If
    End If
  End Sub

  ''' <summary>
  ''' When SetFirst is set, index 0 is selected whatever Pos is.
  ''' </summary>
  Private Sub AddFieldDataInCbo(ByRef Cbo As DropDownList, ByVal TxtField As String, ByVal Id As String, ByVal Pos As Integer, ByVal SetFirst As Boolean)

    Cbo.Items.Insert(Pos, TxtField)
    Cbo.Items(Pos).Value = Id

    If SetFirst Then
      Cbo.SelectedIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Fills dtShow with three string columns. For each group row it adds a header row with Bit "1",
  ''' then one row per matching product with Bit "0". A group with no matching products still gets
  ''' its header row.
  ''' </summary>
  Private Sub ShowData(ByRef dtShow As DataTable, ByVal dtProGroup As DataTable, ByVal dtPro As DataTable)
    Dim dr As DataRow
    Dim TmpSQL As String = ""
    Dim RowInDt() As DataRow


    dtShow.Columns.Clear()

    dtShow.Columns.Add("ProductCode", Type.GetType("System.String"))
    dtShow.Columns.Add("ProductName", Type.GetType("System.String"))
    dtShow.Columns.Add("Bit", Type.GetType("System.String"))
    Dim i, j As Integer
    For i = 0 To dtProGroup.Rows.Count - 1
      dr = dtShow.NewRow
      dr(0) = "ProductGroupName : " + dtProGroup.Rows(i).Item("ProductGroupName")
      dr(1) = ""
      dr(2) = "1"
      dtShow.Rows.Add(dr)
      TmpSQL = "ProductGroupID=" & dtProGroup.Rows(i).Item("ProductGroupID").ToString
      ' The filter expression looks like "ProductGroupID=5" and picks this group's products from
      ' dtPro.
      RowInDt = dtPro.Select(TmpSQL)
      Dim drTmp As DataRow
      ' An empty result array has an upper bound of -1, so no product rows are added for that
      ' group.
      If RowInDt.GetUpperBound(0) >= 0 Then

        For j = 0 To RowInDt.Length - 1
          drTmp = dtShow.NewRow
          ' Blanks every column first so that no cell is left null. Columns 0–2 are then
          ' overwritten.
          For J1 As Integer = 0 To dtShow.Columns.Count - 1
            drTmp(J1) = ""
          Next
          drTmp(0) = RowInDt(j).Item("ProductCode")
          drTmp(1) = RowInDt(j).Item("ProductName")

          drTmp(2) = "0"
          dtShow.Rows.Add(drTmp)

        Next

      End If

    Next

  End Sub


  ''' <summary>
  ''' Each of the three radio options computes its own range and then runs the same search, group
  ''' lookup, ShowData and bind steps.
  ''' </summary>
  Protected Sub BtnShowData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnShowData.Click
    Dim NotInDT As New DataTable
    Dim tmpProGroup As New DataTable
    Dim dtShow As New DataTable
    Dim EndDate As DateTime
    Dim StartDate As DateTime

    Try
      If Me.RdBtnMonth.Checked = True Then

        StartDate = New DateTime(Me.ddlYearByMonth.SelectedValue, Me.ddlMonth.SelectedValue, 1)
        ' StartDate is the 1st, so AddDays(-1) steps back to the last day of the month. For month
        ' 2 of a leap year, the 1st of month 3 minus one day gives day 29.
        EndDate = StartDate.AddMonths(1).AddDays(-StartDate.Day)
        SearchProductIDNotActive(Me.ddlProductLevel.SelectedValue, Me.ddlProductGroupID.SelectedValue, Me.ddlProductLevel.SelectedValue, StartDate, EndDate, NotInDT)

        ' The selected group, or all groups for -1, decides which header rows ShowData writes.
        tmpProGroup = SearchProductGroup(Me.ddlProductGroupID.SelectedValue)
        ShowData(dtShow, tmpProGroup, NotInDT)
        gvProductNotActive.DataSource = dtShow
        gvProductNotActive.DataBind()

      End If


      If Me.RdBtnBetween.Checked = True Then

        ' If the end month comes before the start month, no sale falls in the range. The sold list
        ' is then empty, so every product at the level is listed.
        Dim StartMonth As DateTime = New DateTime(Me.ddlStartYearByBetween.SelectedValue, Me.ddlStartMonthByBetween.SelectedValue, 1)
        Dim EndMonth As DateTime = New DateTime(Me.ddlEndYearByBetween.SelectedValue, Me.ddlEndMonthByBetween.SelectedValue, 1)
        ' EndMonth is always the 1st of its month, so EndDate becomes the last day of the end
        ' month. The range runs from the 1st of the start month to that day.
        EndDate = EndMonth.AddMonths(1).AddDays(-EndMonth.Day)

        SearchProductIDNotActive(Me.ddlProductLevel.SelectedValue, Me.ddlProductGroupID.SelectedValue, Me.ddlProductLevel.SelectedValue, StartMonth, EndDate, NotInDT)

        tmpProGroup = SearchProductGroup(Me.ddlProductGroupID.SelectedValue)
        ShowData(dtShow, tmpProGroup, NotInDT)
        gvProductNotActive.DataSource = dtShow
        gvProductNotActive.DataBind()

      End If
      If Me.RdBtnYear.Checked = True Then
        ' The whole calendar year, with both ends inclusive.
        StartDate = New DateTime(Me.DDlYear.SelectedValue, 1, 1)
        EndDate = New DateTime(Me.DDlYear.SelectedValue, 12, 31)

        SearchProductIDNotActive(Me.ddlProductLevel.SelectedValue, Me.ddlProductGroupID.SelectedValue, Me.ddlProductLevel.SelectedValue, StartDate, EndDate, NotInDT)

        tmpProGroup = SearchProductGroup(Me.ddlProductGroupID.SelectedValue)
        ShowData(dtShow, tmpProGroup, NotInDT)
        gvProductNotActive.DataSource = dtShow
        gvProductNotActive.DataBind()

      End If

    Catch ex As Exception
      LblError.Text = ex.ToString
    End Try
  End Sub

  ''' <summary>
  ''' Tells AddDataTableIntoCbo whether its List argument is an index or an item value.
  ''' </summary>
  Public Enum _TypeList
    Index = 0
    Value = 1
  End Enum

  Protected Sub gvProductNotActive_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvProductNotActive.RowDataBound
    If e.Row.RowType = DataControlRowType.DataRow Then

      ' "1" marks a group header row and "0" a product row, as set by ShowData.
      Dim stBit As String = DataBinder.Eval(e.Row.DataItem, "bit")
      If stBit.ToLower() = "1" Then
        ' The name cell is empty for headers. After the first RemoveAt(1), the old cell 2 moves to
        ' index 1, so the second RemoveAt(1) removes the Bit cell. Cell 0 then spans all three
        ' columns.
        e.Row.Cells(0).Text += e.Row.Cells(1).Text
        e.Row.Cells.RemoveAt(1)

        e.Row.Cells.RemoveAt(1)

        e.Row.Cells(0).ColumnSpan = 3

        e.Row.Font.Bold = True
        e.Row.ForeColor = Drawing.Color.Blue
      Else
        ' Removes the Bit cell and widens the name cell so each product row still covers three
        ' columns. This relies on the cells following dtShow's column order.
        e.Row.Cells.RemoveAt(2)
        e.Row.Cells(1).ColumnSpan = 2


      End If
    End If
  End Sub

End Class
