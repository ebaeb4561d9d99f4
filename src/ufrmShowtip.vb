' Lets the user pick rows from a query result shown in a grid and passes them back to the calling
' form. Before showing the form, the caller sets the query parts through the default thisSql
' property. It can also set a filter, a permission module number, tree view names and display
' flags. On Shown the form builds the SQL through that property, fills DsMain's TBFINDTMP table
' and creates grid columns from the result's field names. Typing a key filters the loaded rows
' locally, while selecting a tree node re-queries with a category subquery. Import copies the
' chosen rows into the shared pubTempHash1 and pubTempHash2 tables and, when ShowTop is set, also
' appends rows built from them to thisTable according to the form's Tag.
Imports System.Data
Public Class ufrmShowtip
    Inherits ufrmCommon
#Region "Param"
    ''' <summary>
    ''' Query parts stored by the default thisSql setter: select list, table, base where text, and
    ''' trailing text appended after every condition.
    ''' </summary>
    Dim strSel, strTab, strWhe, strEls As String
    Dim strExp As String
    Dim strFilt As String
    ''' <summary>
    ''' Module number for the permission lookup in thisSql. Because it starts as "0" rather than
    ''' empty, the permission query runs unless the caller sets it to an empty string.
    ''' </summary>
    Dim strFindBH As String = "0"
    Dim strTmpwhe As String = ""
    ''' <summary>
    ''' Display switches read by the Shown handler, btnImp_Click and the check handlers. Each
    ''' defaults to False until the caller sets it.
    ''' </summary>
    Dim blTop, blCondi, blChkBox, blImport, blHideImp As Boolean   '是否显示顶部
    Dim namView As String   '树形视图的表名
    Dim namSysbh As String '树形视图主键名
    Dim namTable As String '树形视图外键表
    Dim namTypid As String '树形视图视图外键
    Dim treWhere As String
    ''' <summary>
    ''' Receives imported rows when ShowTop is set. It must already contain every column the chosen
    ''' Tag branch in btnImp_Click writes, or assigning that column throws.
    ''' </summary>
    Dim tabTemp As DataTable
#End Region
#Region "Property"
    Public Property thisTable() As DataTable
        Get
            Return tabTemp
        End Get
        Set(ByVal value As DataTable)
            tabTemp = value
        End Set
    End Property
    Public Property HideImp() As String
        Get
            Return blHideImp
        End Get
        Set(ByVal value As String)
            blHideImp = value
        End Set
    End Property
    Public Property findModBH() As String
        Get
            Return strFindBH
        End Get
        Set(ByVal value As String)
            strFindBH = value
        End Set
    End Property
    Public Property thisFilter() As String
        Get
            Return strFilt
        End Get
        Set(ByVal value As String)
            strFilt = value
        End Set
    End Property
    Public Property thisImport() As Boolean '是否显示导入按钮
        Get
            Return blImport
        End Get
        Set(ByVal value As Boolean)
            blImport = value
        End Set
    End Property
    Public Property thisCondition() As Boolean '是否有条件过滤
        Get
            Return blCondi
        End Get
        Set(ByVal value As Boolean)
            blCondi = value
        End Set
    End Property
    Public Property thisCheck() As Boolean '是否多选
        Get
            Return blChkBox
        End Get
        Set(ByVal value As Boolean)
            blChkBox = value
        End Set
    End Property
    Public Property ShowTop() As Boolean '是否显示顶部
        Get
            Return blTop
        End Get
        Set(ByVal value As Boolean)
            blTop = value
        End Set
    End Property
    ''' <summary>
    ''' The parameters only matter to the setter: Me(sel, whe, els) = table stores all four parts.
    ''' The getter ignores its arguments and always rebuilds from the stored parts, so callers read
    ''' it as Me("", "", ""). Each read reruns the permission query and also keeps the where part in
    ''' strTmpwhe.
    ''' </summary>
    Default Public Property thisSql(ByVal vSel As String, Optional ByVal vWhe As String = "", Optional ByVal vEls As String = "") As String
        Get
            '查询条件
            Dim strLimit As String = " (1=1) "
            '权限查询
            If findModBH <> "" Then
                ' Collects the findsql text of every '限制' entry for this module that tbsysfindyh
                ' assigns to the current employee.
                pubStrTmp3 = "select findnam,findsql from tbsysfind where " + _
                           "(modbh=" + sysUtils.AddYh(findModBH, 3) + ") and " + _
                           "(findtyp=N'限制') and (findnam in (select findnam from tbsysfindyh " + _
                           "where gh=N" + sysUtils.AddYh(pubEmpNo, 3) + "))"
                sysUtils.ExecSQL(pubStrTmp3, True, pubRead1, True, Nothing)
                pubStrTmp3 = ""
                ' Restriction texts are joined with "and". For example, rows "x=1" and "y=2" build
                ' " x=1  and  y=2 ", which is wrapped as "( x=1  and  y=2 )"; no rows leave
                ' "(1=1)".
                While pubRead1.Read
                    pubStrTmp3 = returnStr(pubStrTmp3.Trim = "", "", pubStrTmp3 + " and ")
                    pubStrTmp3 = pubStrTmp3 + " " + readValue(pubRead1.GetValue(1), "") + " "
                End While
                strLimit = returnStr(pubStrTmp3.Trim = "", "(1=1)", "(" + pubStrTmp3 + ")")
                ' @EmpNo inside a restriction is replaced by the current employee number as plain
                ' text, after the join.
                strLimit = strLimit.Replace("@EmpNo", pubEmpNo)
            End If
            ' Worked example: select "a,b", table "t", empty where and filter, and no restriction
            ' rows give "select a,b from t where (1 = 1) and (1=1)" followed by strEls. A blank
            ' base where becomes "(1 = 1)" so the chain of "and" always has a left side.
            strExp = "select " + strSel + " from " + strTab + _
                                     " where " + returnStr(strWhe.Trim = "", "(1 = 1)", strWhe)
            strExp = strExp + returnStr(thisFilter = "", "", " and " + thisFilter) + " and " + strLimit + " " + strEls
            strTmpwhe = " where " + returnStr(strWhe.Trim = "", "(1 = 1)", strWhe) + returnStr(thisFilter = "", "", " and " + thisFilter) + " and " + strLimit + " " + strEls
            Return strExp
        End Get
        Set(ByVal value As String)
            ' The value after "=" is the table name; the three indexes fill the select, where and
            ' trailing parts.
            strSel = vSel
            strWhe = vWhe
            strEls = vEls
            strTab = value
        End Set
    End Property
    ''' <summary>
    ''' This and the next three names must all be non-empty for the tree pane and its toggle to
    ''' appear in the Shown handler.
    ''' </summary>
    Public Property treeView() As String
        Get
            Return namView
        End Get
        Set(ByVal value As String)
            namView = value
        End Set
    End Property
    Public Property colSYSBH() As String
        Get
            Return namSysbh
        End Get
        Set(ByVal value As String)
            namSysbh = value
        End Set
    End Property
    Public Property colTABLE() As String
        Get
            Return namTable
        End Get
        Set(ByVal value As String)
            namTable = value
        End Set
    End Property
    Public Property colTYPID() As String
        Get
            Return namTypid
        End Get
        Set(ByVal value As String)
            namTypid = value
        End Set
    End Property
    ''' <summary>
    ''' Also used by tvData_AfterSelect as a save slot for thisFilter, so any value set by a caller
    ''' is overwritten on each node selection.
    ''' </summary>
    Public Property treeWhere() As String
        Get
            Return treWhere
        End Get
        Set(ByVal value As String)
            treWhere = value
        End Set
    End Property
#End Region
#Region "Event Handles"
    ''' <summary>
    ''' Order matters: visibility comes from the flags, then iniGrid creates the columns and loads
    ''' the first result, then the tree is read, and only then are the paint, formatting and error
    ''' handlers attached.
    ''' </summary>
    Private Sub ufrmShowtip_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        dgvData.DataSource = bsMain
        pnlTop.Visible = thisCondition
        pnlBottom.Visible = thisImport
        iniGrid(False)
        chkCustom.Visible = thisCheck
        chkAllNo.Visible = thisCheck
        chkAll.Visible = thisCheck
        ' The toggle is shown and checked only when all four tree names are set. If this changes
        ' its checked state, chkView_CheckedChanged runs and shows or hides tvData to match.
        chkView.Visible = treeView <> "" And colSYSBH <> "" And colTABLE <> "" And colTYPID <> ""
        chkView.Checked = treeView <> "" And colSYSBH <> "" And colTABLE <> "" And colTYPID <> ""
        If treeView <> "" And colSYSBH <> "" And colTABLE <> "" And colTYPID <> "" Then
            ' Children are read only when the first call left at least one node in tvData, and the
            ' top node is expanded only if one exists.
            ReadNode(tvData.Nodes, 0, treeView, "")
            If tvData.GetNodeCount(True) > 0 Then
                ReadChild(tvData.Nodes, 0, treeView)
                If Not tvData.TopNode Is Nothing Then
                    tvData.TopNode.Expand()
                End If
            End If
        End If
        AddHandler dgvData.RowPostPaint, AddressOf RowPostPaint
        AddHandler dgvData.CellFormatting, AddressOf CellFormatting
        AddHandler dgvData.DataError, AddressOf grdDataError
        dgvData.ForeColor = Color.Black
        dgvData.DefaultCellStyle.ForeColor = Color.Black
        dgvData.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        sysUtils.closeAll(Me)
    End Sub
    Private Sub btnCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCanc.Click
        ' Cancelling empties both shared result hashes, so nothing selected earlier is left for
        ' the caller.
        pubTempHash1.Clear()
        pubTempHash2.Clear()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills TBFINDTMP from the built query, then runs the same SQL a second time through pubRead1
    ''' only to learn its field names. Each field becomes a read-only text column named and bound by
    ''' that name. The check column, when present, is added first, so it sits at index 0, which
    ''' btnClick relies on.
    ''' </summary>
    Private Sub iniGrid(ByVal hidForm As Boolean)
        Dim chk1 As DataGridViewCheckBoxColumn
        Dim txt1 As DataGridViewTextBoxColumn
        adtMain.SelectCommand.Connection = pubConn
        adtMain.SelectCommand.CommandText = Me("", "", "")
        adtMain.Fill(DsMain, "TBFINDTMP")
        bsMain.DataMember = "TBFINDTMP"
        If thisCheck Then
            chk1 = New DataGridViewCheckBoxColumn
            chk1.DataPropertyName = "col0"
            chk1.HeaderText = readValue("选", ShowTyp)
            chk1.Name = "col0"
            chk1.Width = 30
            chk1.ReadOnly = False
            dgvData.Columns.Add(chk1)
        End If
        sysUtils.ExecSQL(Me("", "", ""), True, pubRead1, True, Nothing)
        For i As Integer = 0 To pubRead1.FieldCount - 1
            txt1 = New DataGridViewTextBoxColumn
            txt1.DataPropertyName = pubRead1.GetName(i)
            txt1.HeaderText = readValue(pubRead1.GetName(i), ShowTyp)
            txt1.Name = pubRead1.GetName(i)
            txt1.ReadOnly = True
            txt1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            ' The final field stays in the grid but hidden; btnClick also skips the last grid
            ' column when filtering.
            If i = pubRead1.FieldCount - 1 Then txt1.Visible = False
            dgvData.Columns.Add(txt1)
        Next
        dgvData.AutoResizeColumns()
    End Sub
    '模糊查询
    Private Sub btnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKey.TextChanged, btnFilter.Click
        ' Runs on every keystroke as well as on the button. It sets a BindingSource filter that
        ' ORs a LIKE test over the searchable columns, so only the loaded rows are narrowed and
        ' the database is not queried again.
        Dim fn As String = ""
        Dim intSt, intEn As Integer
        ' Searching starts after the check column and stops at index 5, so at most five columns
        ' are searched. For example, with the check column and four fields (five columns, the last
        ' hidden), the loop runs 1 to 4, skips 4, and searches columns 1 to 3.
        If thisCheck Then intSt = 1 Else intSt = 0
        If dgvData.Columns.Count > 6 Then
            intEn = 5
        Else
            intEn = dgvData.Columns.Count - 1
        End If
        For i As Integer = intSt To intEn
            If i = dgvData.Columns.Count - 1 Then Continue For
            fn = returnStr(fn.Trim = "", "", fn + " or ") + dgvData.Columns(i).DataPropertyName + _
                  " like " + sysUtils.AddYh("%" + txtKey.Text.Trim + "%", 3)
        Next
        ' In a DataColumn filter expression, * is a wildcard like %, so a typed * is wrapped in
        ' brackets to match literally.
        fn = fn.Replace("*", "[*]")
        bsMain.Filter = fn
    End Sub
    Private Sub btnImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImp.Click
        Dim i1 As Integer = 1
        Dim row1 As DataGridViewRow
        Dim drNew As DataRow
        ' Keys start at 1 and follow grid order, so both hashes can be read back with a loop from
        ' 1 to Count, as the ShowTop branch does. pubTempHash2 holds the grid rows and
        ' pubTempHash1 their DataRows.
        pubTempHash1.Clear()
        pubTempHash2.Clear()
        '单选的时候
        If Not thisCheck And thisImport Then
            ' Single-select takes only the current row; with no current row both hashes stay
            ' empty.
            If Not dgvData.CurrentRow Is Nothing Then
                pubTempHash2.Add(1, dgvData.CurrentRow)
                pubTempHash1.Add(1, CType(dgvData.CurrentRow.DataBoundItem, DataRowView).Row)
            End If
        End If
        '复选的时候
        If thisCheck And thisImport Then
            For Each row1 In dgvData.Rows
                ' Unchecked rows are skipped; CBool needs the cell to hold a value convertible to
                ' Boolean.
                If Not CBool(row1.Cells("col0").Value) Then Continue For
                pubTempHash2.Add(i1, row1)
                pubTempHash1.Add(i1, CType(row1.DataBoundItem, DataRowView).Row)
                i1 += 1
            Next
        End If
        ' With ShowTop, the form stays open after import and the rows are appended to thisTable
        ' directly. Without it, the form closes and the caller only has the hashes.
        If ShowTop Then
            Dim strYear, strMonth As String
            strYear = readValue(getFieldValue("tbcwparam", "valstr", "where namstr='ysnownian'"), "")
            strMonth = readValue(getFieldValue("tbcwparam", "valstr", "where namstr='ysnowyue'"), "")
            Dim ys As String = strYear + strMonth    '月份和年份只是作为过滤查询条件，所以没有必要查询出空格的数据
            ' Year and month are joined and every space is removed, so the value later written to
            ' YER or 入庫日期 carries no padding.
            ys = ys.Replace(" ", "")
            '往上传递数据（简单验证数据，具体内容不验证）
            If readValue(Me.Tag, "") = "250020" Then
                '采购计划
                For i As Integer = 1 To pubTempHash2.Count
                    ' Both Tag branches read cells by the query's field names, so the query must
                    ' return every name used here or the cell lookup throws.
                    row1 = DirectCast(pubTempHash2.Item(i), DataGridViewRow)
                    drNew = thisTable.NewRow()
                    ' Key 0 and fixed defaults fill the new line; only the classification, item,
                    ' unit, stock and SYSBH values come from the selected row.
                    drNew("SYSBH") = 0
                    drNew("TYPID") = readValue(row1.Cells("分类序号").Value, "").ToString
                    drNew("TYPBH") = readValue(row1.Cells("分类编号").Value, "").ToString
                    drNew("TYPNAM") = readValue(row1.Cells("材料分类").Value, "").ToString
                    drNew("QTHSXM") = readValue(row1.Cells("工种").Value, "").ToString
                    drNew("KMBH") = readValue(row1.Cells("材料编号").Value, "").ToString
                    drNew("KMMC") = readValue(row1.Cells("材料名称").Value, "").ToString
                    drNew("MEMO") = ""
                    drNew("DWZ") = readValue(row1.Cells("常用规格").Value, "").ToString
                    drNew("EASYCODE") = readValue("超预算提醒", "")
                    drNew("YEFX") = readValue("借方", "")
                    drNew("JDBH") = 0
                    drNew("HSWB") = "X"
                    drNew("HSWBMC") = "项目预算"
                    drNew("ISQMTH") = False
                    drNew("ISWLHS") = False
                    drNew("ISSJHS") = False
                    drNew("ISXJKM") = False
                    drNew("ISYHKM") = False
                    drNew("ISRJZ") = False
                    drNew("ISDJXJ") = False
                    drNew("DWZDW") = readValue(row1.Cells("单位").Value, "").ToString
                    ' DWRATE gets the year alone, while YER further down gets the joined year and
                    ' month.
                    drNew("DWRATE") = strYear
                    drNew("ISKHWL") = False
                    drNew("ISBMWL") = False
                    drNew("ISRYWL") = False
                    drNew("ISWLWL") = False
                    drNew("ISCKWL") = False
                    drNew("ISXJLL") = False
                    drNew("ISGYSWL") = False
                    drNew("YER") = ys
                    drNew("DAT01") = 0
                    drNew("DAT02") = 0
                    drNew("DAT03") = 0
                    drNew("DAT04") = 0
                    drNew("DAT05") = 1
                    drNew("DAT06") = readValue(row1.Cells("总仓库存剩余").Value, "").ToString
                    drNew("DAT11") = 0
                    drNew("DAT12") = 0
                    drNew("DAT13") = 0
                    drNew("DAT14") = 0
                    drNew("DAT15") = 0
                    drNew("DAT16") = 0
                    drNew("DAT21") = 0
                    drNew("DAT22") = 0
                    drNew("DAT23") = 0
                    drNew("DAT24") = 0
                    drNew("DAT25") = 0
                    drNew("DAT26") = 0
                    drNew("DAT31") = 0
                    drNew("DAT32") = 0
                    drNew("DAT33") = 0
                    drNew("DAT34") = 0
                    drNew("DAT35") = 0
                    drNew("DAT36") = 0
                    drNew("TMP1") = 0
                    drNew("TMP2") = 0
                    drNew("TMP3") = 0
                    drNew("TMP4") = 0
                    drNew("TMP5") = 0
                    drNew("PXID1") = 0
                    drNew("PXID2") = 0
                    drNew("PXID3") = 0
                    drNew("PXID4") = 0
                    drNew("PXID5") = 0
                    drNew("PX1") = "0"
                    drNew("PX2") = "0"
                    drNew("PX3") = "0"
                    drNew("PX4") = "0"
                    drNew("PX5") = "0"
                    drNew("DAT01N") = 0
                    drNew("DAT02N") = 0
                    drNew("DAT03N") = 0
                    drNew("DAT04N") = 0
                    drNew("DAT05N") = 0
                    drNew("DAT06N") = readValue(row1.Cells("SYSBH").Value, "").ToString '用料事前ID单要关联
                    drNew("DAT07N") = readValue(row1.Cells("SYSBH").Value, "").ToString
                    drNew("TXT01N") = 0
                    drNew("TXT02N") = 0
                    drNew("TXT03N") = 0
                    drNew("TXT04N") = 0
                    drNew("TXT05N") = 0
                    drNew("CRTGH") = pubEmpNo
                    drNew("CRTNAM") = pubEmpNam
                    ' The creation stamp is text: the date as yyyy-MM-dd, a space, then hours and
                    ' minutes.
                    drNew("CRTDAT") = Format(Today, "yyyy-MM-dd") + " " + Format(TimeOfDay, "HH:mm")
                    drNew("SHJG") = 0
                    drNew("SHZT") = readValue("未审核", ShowTyp)
                    drNew("SHGH") = ""
                    drNew("SHNAM") = ""
                    drNew("SHDAT") = ""
                    drNew("EXP1") = "0"
                    drNew("EXP2") = "0"
                    drNew("EXP3") = "0"
                    thisTable.Rows.Add(drNew)
                Next
            ElseIf readValue(Me.Tag, "") = "120140" Then
                '采购入库
                For i As Integer = 1 To pubTempHash2.Count
                    row1 = DirectCast(pubTempHash2.Item(i), DataGridViewRow)
                    drNew = thisTable.NewRow()
                    ' Key 0 marks the line as new; the selected row's SYSBH is stored in both YGRK
                    ' and ITXH1.
                    drNew("BH") = 0
                    ' Line numbers follow selection order and continue from the rows already in thisTable.
                    drNew("進貨項次") = thisTable.Rows.Count + 1
                    drNew("料品編號") = readValue(row1.Cells("材料编号").Value, "").ToString
                    drNew("DZRNAM") = readValue(row1.Cells("材料名称").Value, "").ToString
                    drNew("領用單位") = readValue(row1.Cells("常用规格").Value, "").ToString
                    drNew("供商料號") = readValue(row1.Cells("材料分类").Value, "").ToString
                    drNew("供商批號") = readValue(row1.Cells("分类编号").Value, "").ToString
                    drNew("領用數量") = readValue(row1.Cells("工种").Value, "").ToString
                    drNew("採購單位") = readValue(row1.Cells("单位").Value, "").ToString
                    drNew("數量") = 0
                    drNew("EXP2") = 0
                    drNew("入庫量") = 0
                    drNew("單價") = readValue(row1.Cells("计划价格").Value, "").ToString
                    drNew("YJKL") = 0
                    drNew("庫存單位") = "1"
                    drNew("採購單號") = ""
                    drNew("採購項次") = "0"
                    drNew("存入倉") = ""
                    drNew("CW") = ""
                    drNew("CGHM") = 0
                    drNew("RKHM") = 0
                    drNew("YGRK") = readValue(row1.Cells("SYSBH").Value, "").ToString
                    drNew("ISDZ") = False
                    drNew("ISFK") = False
                    drNew("MEMO") = ""
                    drNew("DZDAT") = ""
                    drNew("MODH1") = "100120"
                    drNew("YJKL") = 0
                    drNew("DZRGH") = ""
                    drNew("ITXH1") = readValue(row1.Cells("SYSBH").Value, "").ToString
                    drNew("MODH2") = "0"
                    drNew("ITXH2") = "0"
                    drNew("DAT1") = ""
                    drNew("DAT2") = ""
                    drNew("NUM1") = 0
                    drNew("NUM2") = 0
                    drNew("入庫日期") = ys
                    drNew("FSL") = 0
                    drNew("FDW") = ""
                    thisTable.Rows.Add(drNew)
                Next
            End If
        End If
        ' This close also applies to a double-click import, so in that mode a double-click picks
        ' one row and ends the dialog.
        If Not ShowTop Then
            sysUtils.closeAll(Me)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Double-click imports only when import is enabled, and then behaves exactly like the import
    ''' button.
    ''' </summary>
    Private Sub dgvData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvData.DoubleClick
        If thisImport Then
            btnImp_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Shared by three radio buttons, told apart by Name: chkAll checks every row, chkAllNo flips
    ''' each row's check, and chkCustom changes nothing so rows are ticked by hand. It acts only
    ''' when multi-select and import are both on, since col0 exists only with multi-select.
    ''' </summary>
    Private Sub chkAllNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.Click, chkAllNo.Click, chkCustom.Click
        Dim row1 As DataGridViewRow
        If thisCheck And thisImport Then
            For Each row1 In dgvData.Rows
                If DirectCast(sender, RadioButton).Name = "chkAll" Then
                    row1.Cells("col0").Value = True
                ElseIf DirectCast(sender, RadioButton).Name = "chkAllNo" Then
                    row1.Cells("col0").Value = Not CBool(row1.Cells("col0").Value)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Hiding the tree drops any node condition: the SQL is rebuilt from thisFilter alone, and the
    ''' table is cleared first because Fill adds rows to an existing table rather than replacing
    ''' them.
    ''' </summary>
    Private Sub chkView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkView.CheckedChanged
        tvData.Visible = chkView.Checked
        tvData.SendToBack()
        If Not chkView.Checked Then
            adtMain.SelectCommand.CommandText = Me("", "", "")
            If Not DsMain.Tables("TBFINDTMP") Is Nothing Then DsMain.Tables("TBFINDTMP").Clear()
            adtMain.Fill(DsMain, "TBFINDTMP")
        End If
    End Sub
    Private Sub tvData_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvData.AfterSelect
        Dim istyp As String = ""
        Dim lid As String
        ' Example: if ParseBH gives "5" for the node and its children give "7" and "9", the text
        ' becomes "(ID in (select ID from T where (TYP=05) or (TYP in (0,07,09)) ))". The leading
        ' 0 keeps "=0" and "in (0)" valid when the id or the child list is empty.
        lid = ParseBH(CStr(tvData.SelectedNode.Tag), True)
        istyp += "(" + colSYSBH + " in (select " + colSYSBH + " from " + colTABLE + " where "
        istyp += "(" + colTYPID + "=0" + lid + ") or "
        ' Matches the selected category and every category under it, as the tree holds them.
        istyp += "(" + colTYPID + " in (0" + ChildIds(tvData.SelectedNode.Nodes) + ")) "
        istyp += "))"
        ' thisFilter is saved in treeWhere and combined with the tree condition only while the SQL
        ' is built, then restored. This way the next node selection starts from the caller's
        ' filter instead of stacking conditions.
        treeWhere = thisFilter
        thisFilter = istyp + IIf(treeWhere = "", "", " and (" + treeWhere + ")")
        adtMain.SelectCommand.CommandText = Me("", "", "")
        thisFilter = treeWhere
        If Not DsMain.Tables("TBFINDTMP") Is Nothing Then DsMain.Tables("TBFINDTMP").Clear()
        adtMain.Fill(DsMain, "TBFINDTMP")
        sysUtils.closeAll(Me)
    End Sub
    ''' <summary>The id of every node under nodes, each as ",0" + id.</summary>
    Private Function ChildIds(ByVal nodes As TreeNodeCollection) As String
        ' Depth-first: each child's id is followed by the ids of all its descendants, and an empty
        ' collection returns "".
        Dim ids As String = ""
        For Each nd As TreeNode In nodes
            ids += ",0" + ParseBH(CStr(nd.Tag), True) + ChildIds(nd.Nodes)
        Next
        Return ids
    End Function
#End Region
End Class
