''' <summary>
''' Example caller of the pick-list: opens pubConn from its setting, sets the employee, builds the
''' dialog from the command line (name=value words), shows it and prints what came back.
''' </summary>
Public Module Program
    <STAThread()> _
    Public Sub Main(ByVal args As String())
        pubConn = New OdbcConnection(ConfigurationManager.AppSettings("ConnStr"))
        pubConn.Open()
        pubEmpNo = ConfigurationManager.AppSettings("EmpNo")
        pubEmpNam = ConfigurationManager.AppSettings("EmpNam")
        Dim frm As ufrmShowtip = Dialog(args)
        frm.ShowDialog()
        If pubTempHash1.Count = 0 Then Console.WriteLine("nothing picked")
        For i As Integer = 1 To pubTempHash1.Count
            Console.WriteLine("picked " & i & ": " & String.Join(" | ", DirectCast(pubTempHash1(i), DataRow).ItemArray))
        Next
        If frm.thisTable IsNot Nothing Then
            For Each row As DataRow In frm.thisTable.Rows
                Console.WriteLine("thisTable: " & String.Join(" | ", row.ItemArray))
            Next
        End If
        pubConn.Close()
    End Sub

    ''' <summary>
    ''' The dialog as the command line sets it: select, table, where, else (the query); find
    ''' (findModBH); condition, import, check, top (flags, 1 for on); tree, sysbh, typtable, typid
    ''' (the category tree); tag (250020 plan import, 120140 receipt import).
    ''' </summary>
    Public Function Dialog(ByVal args As String()) As ufrmShowtip
        Dim opt As New Dictionary(Of String, String)
        For Each a As String In args
            opt(a.Split("="c)(0)) = a.Substring(a.IndexOf("="c) + 1)
        Next
        Dim arg = Function(key As String) If(opt.ContainsKey(key), opt(key), "")
        Dim frm As New ufrmShowtip
        frm(arg("select"), arg("where"), arg("else")) = arg("table")
        If opt.ContainsKey("find") Then frm.findModBH = arg("find")
        frm.thisCondition = arg("condition") = "1"
        frm.thisImport = arg("import") = "1"
        frm.thisCheck = arg("check") = "1"
        frm.ShowTop = arg("top") = "1"
        frm.treeView = arg("tree")
        frm.colSYSBH = arg("sysbh")
        frm.colTABLE = arg("typtable")
        frm.colTYPID = arg("typid")
        frm.Tag = arg("tag")
        If arg("tag") <> "" Then
            frm.thisTable = New DataTable
            Dim target As String = If(arg("tag") = "250020", "tbcgjh", "tbcgrk")
            Call New OdbcDataAdapter("select * from " + target + " where 1=0", pubConn).Fill(frm.thisTable)
        End If
        Return frm
    End Function
End Module
