''' <summary>
''' Base form of the dialogs: grid handlers that the forms attach, and the category tree readers.
''' </summary>
Public Class ufrmCommon
    Inherits Form

    ''' <summary>Writes each row's number in its row header.</summary>
    Protected Sub RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
        Dim grd As DataGridView = DirectCast(sender, DataGridView)
        Dim rect As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, grd.RowHeadersWidth, e.RowBounds.Height)
        TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, grd.RowHeadersDefaultCellStyle.Font, rect, _
                              grd.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
    End Sub

    ''' <summary>Shows date values as yyyy-MM-dd.</summary>
    Protected Sub CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        If TypeOf e.Value Is Date Then
            e.Value = Format(e.Value, "yyyy-MM-dd")
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>Shows a value the grid can't take on its row instead of throwing.</summary>
    Protected Sub grdDataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
        DirectCast(sender, DataGridView).Rows(e.RowIndex).ErrorText = e.Exception.Message
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' Adds a node for each row of strTable under parentbh: text typnam, Tag sysbh.
    ''' </summary>
    Protected Sub ReadNode(ByVal nodes As TreeNodeCollection, ByVal parentbh As Object, ByVal strTable As String, ByVal strWhere As String)
        Using cmd As New OdbcCommand("select sysbh, typnam from " + strTable + " where parentbh=?" + _
                                     returnStr(strWhere = "", "", " and " + strWhere) + " order by sysbh", pubConn)
            cmd.Parameters.AddWithValue("parentbh", CLng(parentbh))
            Using dr As OdbcDataReader = cmd.ExecuteReader()
                While dr.Read
                    nodes.Add(readValue(dr.GetValue(1), "").ToString).Tag = dr.GetValue(0).ToString
                End While
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Gives each node the icon of its level and reads its children, and theirs, from strTable.
    ''' </summary>
    Protected Sub ReadChild(ByVal nodes As TreeNodeCollection, ByVal intLevel As Integer, ByVal strTable As String)
        For Each nd As TreeNode In nodes
            nd.ImageIndex = intLevel
            ReadNode(nd.Nodes, nd.Tag, strTable, "")
            ReadChild(nd.Nodes, intLevel + 1, strTable)
        Next
    End Sub
End Class
