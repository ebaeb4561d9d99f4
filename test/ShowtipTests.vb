''' <summary>
''' The pick-list's jobs, each through the dialog as the example builds it, against the database
''' that test/run makes from db/schema.sql and example/data.sql.
''' </summary>
Public Class ShowtipTests
    ''' <summary>
    ''' Items is a ready "select=" argument for Program.Dialog, and Substring(7) below drops those
    ''' seven characters to get the bare column list back. The alias is quoted so the column keeps
    ''' the upper-case name SYSBH, which Sysbhs, GridSysbhs and the grid assertions look up.
    ''' </summary>
    Const Items As String = "select=材料编号,材料名称,常用规格,材料分类,工种,单位,分类序号,分类编号,计划价格,总仓库存剩余,sysbh as ""SYSBH"""

    ''' <summary>
    ''' Runs once before the first test and sets the module globals that every dialog reads. Tests
    ''' share these globals, so a test that changes pubEmpNo sets it back before it ends.
    ''' </summary>
    Shared Sub New()
        pubConn = New OdbcConnection("Driver={PostgreSQL Unicode};Server=localhost;Port=5432;Database=belvaria_test;Uid=belvaria;Pwd=belvaria;BoolsAsChar=0")
        pubConn.Open()
        pubEmpNo = "E001"
        pubEmpNam = "张三"
    End Sub

    ''' <summary>The dialog from the example's command line, shown until its Shown work is done.</summary>
    Private Shared Function Shown(ByVal ParamArray args As String()) As ufrmShowtip
        ' The fixed arguments come before args, and Dialog keeps the last value it sees for each
        ' key, so a test can override table or else. With no args this is the plain single-pick
        ' list over tbitem, ordered by sysbh.
        Dim frm As ufrmShowtip = Program.Dialog({Items, "table=tbitem", "else=order by sysbh"}.Concat(args).ToArray())
        ' Show is modeless, so the test keeps running. DoEvents then lets the form's Shown work
        ' fill the grid before anything reads it; ShowDialog would block until the form closed.
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        ' The search includes nested containers, and the first match is taken, so a name that
        ' isn't found throws on index 0.
        Return DirectCast(frm.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Sysbhs(ByVal hash As Hashtable) As String
        ' The hashes are keyed 1 to Count, as Program's loop reads them, so this lists the picks
        ' in pick order; an empty hash gives "".
        Return String.Join(",", Enumerable.Range(1, hash.Count).Select(Function(i) DirectCast(hash(i), DataRow)("SYSBH")))
    End Function

    Private Shared Function GridSysbhs(ByVal frm As Form) As String
        ' Reads each grid row in display order, so the result follows any keyword filter, tree
        ' filter or sort in place.
        Return String.Join(",", Find(Of DataGridView)(frm, "dgvData").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("SYSBH").Value))
    End Function

    <Fact>
    Public Sub QueryJoinsTheEmployeesRestrictionsOfTheModule()
        Dim frm As ufrmShowtip = Shown("find=100", "import=1")
        ' frm("", "", "") reads back the built query. With find=100, employee E001's 工种
        ' restriction is added to the where clause, leaving only 11 and 12 under the test data.
        Assert.Equal("select " + Items.Substring(7) + " from tbitem where (1 = 1) and ( 工种 in (select 工种 from tbemp where gh='E001') ) order by sysbh", frm("", "", ""))
        Assert.Equal("11,12", GridSysbhs(frm))
        frm.Close()
        Assert.Equal("11,12,13,14", GridSysbhs(Shown("find=", "import=1")))
        ' Under this data E002 gets all four rows back with find=100, as an empty find does; the
        ' global is restored afterwards for later tests.
        pubEmpNo = "E002"
        Assert.Equal("11,12,13,14", GridSysbhs(Shown("find=100", "import=1")))
        pubEmpNo = "E001"
    End Sub
    <Fact>
    Public Sub ShownFillsTheGridFromTheQuery()
        Dim frm As ufrmShowtip = Shown("condition=1", "import=1", "check=1")
        Dim grid As DataGridView = Find(Of DataGridView)(frm, "dgvData")
        ' check=1 puts the tick column col0 first, with header 选, ahead of the query's columns;
        ' SYSBH stays in the grid but hidden.
        Assert.Equal("col0,材料编号,材料名称,常用规格,材料分类,工种,单位,分类序号,分类编号,计划价格,总仓库存剩余,SYSBH", _
                     String.Join(",", grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name)))
        Assert.Equal("选", grid.Columns(0).HeaderText)
        Assert.False(grid.Columns("SYSBH").Visible)
        Assert.Equal("11,12,13,14", GridSysbhs(frm))
        ' And, not AndAlso, so all three controls are evaluated. The plain dialog below must hide
        ' all three.
        Assert.True(Find(Of Panel)(frm, "pnlTop").Visible And Find(Of Panel)(frm, "pnlBottom").Visible And Find(Of RadioButton)(frm, "chkAll").Visible)
        frm.Close()
        frm = Shown()
        Assert.False(Find(Of Panel)(frm, "pnlTop").Visible Or Find(Of Panel)(frm, "pnlBottom").Visible Or Find(Of RadioButton)(frm, "chkAll").Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ConfirmOrDoubleClickReturnsTheCurrentRowAndCloses()
        Dim frm As ufrmShowtip = Shown("import=1")
        Dim grid As DataGridView = Find(Of DataGridView)(frm, "dgvData")
        ' Rows(2) is the third row, sysbh 13. Confirming puts its DataRow in pubTempHash1(1) and
        ' this grid row itself in pubTempHash2(1).
        Dim row As DataGridViewRow = grid.Rows(2)
        grid.CurrentCell = row.Cells(1)
        Find(Of Button)(frm, "btnImp").PerformClick()
        Assert.Equal("13", Sysbhs(pubTempHash1))
        Assert.Same(row, pubTempHash2(1))
        Assert.True(frm.IsDisposed)
        frm = Shown("import=1")
        grid = Find(Of DataGridView)(frm, "dgvData")
        grid.CurrentCell = grid.Rows(3).Cells(1)
        ' The handler is non-public, so reflection calls it the way a double-click on the grid
        ' would.
        GetType(ufrmShowtip).GetMethod("dgvData_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {grid, EventArgs.Empty})
        Assert.Equal("14", Sysbhs(pubTempHash1))
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub CancelOrEscClearsTheSelectionAndCloses()
        For Each cancel As Action(Of Form) In {Sub(f As Form) Find(Of Button)(f, "btnCanc").PerformClick(), _
                Sub(f As Form) GetType(Form).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {Keys.Escape})}
            Dim frm As ufrmShowtip = Shown("import=1")
            ' Confirming one pick first leaves an entry in pubTempHash1, which the next dialog
            ' still sees (1). This proves that cancel empties both hashes rather than finding them
            ' already empty.
            Find(Of Button)(frm, "btnImp").PerformClick()
            frm = Shown("import=1")
            Assert.Equal(1, pubTempHash1.Count)
            cancel(frm)
            Assert.Equal(0, pubTempHash1.Count + pubTempHash2.Count)
            Assert.True(frm.IsDisposed)
        Next
    End Sub
    <Fact>
    Public Sub GridShowsDatesAsYearMonthDayAndDataErrorsOnTheirRow()
        ' No else is given, so no order is set. The select yields a date column first, and its
        ' cell reads back through CellFormatting as yyyy-MM-dd.
        Dim frm As ufrmShowtip = Program.Dialog({"select=date '2026-03-05' as 日期, sysbh as ""SYSBH""", "table=tbitem"})
        frm.Show()
        Application.DoEvents()
        Dim grid As DataGridView = Find(Of DataGridView)(frm, "dgvData")
        Assert.Equal("2026-03-05", grid.Rows(0).Cells(0).FormattedValue)
        Dim e As New DataGridViewDataErrorEventArgs(New FormatException("bad value"), 0, 1, DataGridViewDataErrorContexts.Formatting)
        ' Raises the grid's DataError for row 1 by reflection. The form's handler must put the
        ' message on that row and set ThrowException to False.
        GetType(DataGridView).GetMethod("OnDataError", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {False, e})
        Assert.Equal("bad value", grid.Rows(1).ErrorText)
        Assert.False(e.ThrowException)
        frm.Close()
    End Sub
    <Fact>
    Public Sub KeywordFiltersTheGridOverTheSearchedColumns()
        Dim frm As ufrmShowtip = Shown("condition=1", "import=1")
        Dim key As TextBox = Find(Of TextBox)(frm, "txtKey")
        key.Text = "松木"
        Assert.Equal("13", GridSysbhs(frm))
        ' Under the test data "*" matches rows 12 and 13, and clearing the key restores all four
        ' rows.
        key.Text = "*"
        Assert.Equal("12,13", GridSysbhs(frm))
        key.Text = ""
        Assert.Equal("11,12,13,14", GridSysbhs(frm))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PickUnderAFilterOrSortReturnsThePickedRow()
        Dim frm As ufrmShowtip = Shown("condition=1", "import=1")
        Dim grid As DataGridView = Find(Of DataGridView)(frm, "dgvData")
        Find(Of TextBox)(frm, "txtKey").Text = "木"
        ' The filter "木" leaves 13 and 14, and sorting 材料编号 descending makes it 14,13. Grid index
        ' 1 is then sysbh 13, so the pick must come from DataBoundItem, not from a position in the
        ' table.
        grid.Sort(grid.Columns("材料编号"), ComponentModel.ListSortDirection.Descending)
        Assert.Equal("14,13", GridSysbhs(frm))
        Dim row As DataGridViewRow = grid.Rows(1)
        Dim picked As DataRow = DirectCast(row.DataBoundItem, DataRowView).Row
        grid.CurrentCell = row.Cells(1)
        Find(Of Button)(frm, "btnImp").PerformClick()
        Assert.Same(picked, pubTempHash1(1))
        Assert.Same(row, pubTempHash2(1))
        Assert.Equal("13", Sysbhs(pubTempHash1))
    End Sub

    <Fact>
    Public Sub MultiPickReturnsTheCheckedRows()
        Dim frm As ufrmShowtip = Shown("import=1", "check=1")
        Dim grid As DataGridView = Find(Of DataGridView)(frm, "dgvData")
        Dim rows As DataGridViewRow() = {grid.Rows(0), grid.Rows(2)}
        rows(0).Cells("col0").Value = True
        rows(1).Cells("col0").Value = True
        ' Rows 0 and 2 are ticked and chkCustom is chosen. The picks return in grid order, 11 then
        ' 13, with pubTempHash2 holding the same grid rows.
        Find(Of RadioButton)(frm, "chkCustom").PerformClick()
        Find(Of Button)(frm, "btnImp").PerformClick()
        Assert.Equal("11,13", Sysbhs(pubTempHash1))
        Assert.Equal(rows, {pubTempHash2(1), pubTempHash2(2)})
        frm = Shown("condition=1", "import=1", "check=1")
        Find(Of TextBox)(frm, "txtKey").Text = "木"
        ' Under the "木" filter, Rows(1) is sysbh 14, so the ticked row is returned rather than the
        ' table's second row.
        Find(Of DataGridView)(frm, "dgvData").Rows(1).Cells("col0").Value = True
        Find(Of Button)(frm, "btnImp").PerformClick()
        Assert.Equal("14", Sysbhs(pubTempHash1))
        frm = Shown("import=1", "check=1")
        ' With nothing ticked, chkAllNo ticks every row, so it inverts the ticks. chkAll then
        ' chkAllNo leaves none ticked, and confirming with no ticks returns two empty hashes.
        Find(Of RadioButton)(frm, "chkAllNo").PerformClick()
        Assert.All(Find(Of DataGridView)(frm, "dgvData").Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Equal(True, r.Cells("col0").Value))
        Find(Of RadioButton)(frm, "chkAll").PerformClick()
        Find(Of RadioButton)(frm, "chkAllNo").PerformClick()
        Find(Of Button)(frm, "btnImp").PerformClick()
        Assert.Equal(0, pubTempHash1.Count + pubTempHash2.Count)
    End Sub
    <Fact>
    Public Sub CategoryTreeListsTheItemsUnderTheSelectedCategory()
        Dim frm As ufrmShowtip = Shown("condition=1", "tree=tbcltyp", "sysbh=sysbh", "typtable=tbitemtyp", "typid=typid")
        Dim tree As TreeView = Find(Of TreeView)(frm, "tvData")
        Dim view As CheckBox = Find(Of CheckBox)(frm, "chkView")
        Assert.True(view.Visible And view.Checked And tree.Visible And tree.Nodes(0).IsExpanded)
        Dim leaf As TreeNode = tree.Nodes(0).Nodes(0).Nodes(0)
        Assert.Equal({"原材料", "钢材", "螺纹钢"}, {leaf.Parent.Parent.Text, leaf.Parent.Text, leaf.Text})
        ' ImageIndex equals depth (0, 1, 2) because ReadChild gives each level intLevel and
        ' recurses with intLevel + 1.
        Assert.Equal({0, 1, 2}, {leaf.Parent.Parent.ImageIndex, leaf.Parent.ImageIndex, leaf.ImageIndex})
        tree.SelectedNode = tree.Nodes(0)
        ' Selecting the root lists items of every category beneath it (11, 12, 13), while the leaf
        ' lists only 12.
        Assert.Equal("11,12,13", GridSysbhs(frm))
        tree.SelectedNode = leaf
        Assert.Equal("12", GridSysbhs(frm))
        ' thisFilter is combined with the category filter, so only 13 remains under the root.
        ' Unchecking chkView hides the tree and drops the category filter.
        frm.thisFilter = "工种='木工'"
        tree.SelectedNode = tree.Nodes(0)
        Assert.Equal("13", GridSysbhs(frm))
        frm.thisFilter = ""
        view.Checked = False
        Assert.False(tree.Visible)
        Assert.Equal("11,12,13,14", GridSysbhs(frm))
        frm.Close()
    End Sub
    Private Shared Function Column(ByVal table As DataTable, ByVal name As String) As String
        Return String.Join(",", table.Rows.Cast(Of DataRow).Select(Function(r) r(name)))
    End Function

    <Fact>
    Public Sub ImportAppendsAPlanRowPerPickAndStaysOpen()
        ' tag=250020 makes Dialog give thisTable tbcgjh's columns and no rows, since "where 1=0"
        ' matches nothing. With top=1 the form stays open, and each confirm appends one row.
        Dim frm As ufrmShowtip = Shown("import=1", "top=1", "tag=250020")
        Dim grid As DataGridView = Find(Of DataGridView)(frm, "dgvData")
        ' CRTDAT is compared to the minute, so both before and Now are accepted in case the minute
        ' rolls over during the picks.
        Dim before As Date = Now
        For Each i As Integer In {0, 1, 2}
            grid.CurrentCell = grid.Rows(i).Cells(1)
            Find(Of Button)(frm, "btnImp").PerformClick()
        Next
        Assert.False(frm.IsDisposed)
        Dim plan As DataTable = frm.thisTable
        Assert.Equal("GC-001,GC-002,MC-001", Column(plan, "KMBH"))
        Assert.Equal("圆钢,螺纹钢,松木方", Column(plan, "KMMC"))
        Assert.Equal("2,3,4", Column(plan, "TYPID"))
        Assert.Equal("钢材,螺纹钢,木材", Column(plan, "TYPNAM"))
        Assert.Equal("吨,吨,方", Column(plan, "DWZDW"))
        Assert.Equal("11,12,13", Column(plan, "DAT06N"))
        Assert.Equal("202612,202612,202612", Column(plan, "YER"))
        Assert.Equal("E001", plan.Rows(0)("CRTGH"))
        Assert.Contains(plan.Rows(2)("CRTDAT").ToString, {Format(before, "yyyy-MM-dd HH:mm"), Format(Now, "yyyy-MM-dd HH:mm")})
        frm.Close()
    End Sub

    <Fact>
    Public Sub ImportAppendsReceiptLinesNumberedOnFromThoseThere()
        Dim frm As ufrmShowtip = Shown("import=1", "check=1", "top=1", "tag=120140")
        Dim grid As DataGridView = Find(Of DataGridView)(frm, "dgvData")
        ' Two confirms: the first ticks rows 0 and 1, the second only row 2. 進貨項次 continues from
        ' the lines already in thisTable, giving 1, 2, 3 rather than restarting.
        For Each picks As Boolean() In {New Boolean() {True, True, False}, New Boolean() {False, False, True}}
            For i As Integer = 0 To 2
                grid.Rows(i).Cells("col0").Value = picks(i)
            Next
            Find(Of Button)(frm, "btnImp").PerformClick()
        Next
        Assert.False(frm.IsDisposed)
        Dim receipt As DataTable = frm.thisTable
        Assert.Equal("1,2,3", Column(receipt, "進貨項次"))
        Assert.Equal("GC-001,GC-002,MC-001", Column(receipt, "料品編號"))
        Assert.Equal("4200.00,4350.00,1800.00", Column(receipt, "單價"))
        Assert.Equal("11,12,13", Column(receipt, "YGRK"))
        Assert.Equal("202612,202612,202612", Column(receipt, "入庫日期"))
        frm.Close()
    End Sub
End Class
