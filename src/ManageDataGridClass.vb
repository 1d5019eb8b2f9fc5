''' <summary>
''' Rebuilds a DataGridView around its selection. Each method splits the existing rows into selected
''' and unselected lists, clears the grid and adds back the rows it keeps, so order within each
''' group is preserved. Moving up re-adds the selected rows first, selecting each one's column-0
''' cell, and scrolls to the top. Moving down re-adds the others, clears the selection, then appends
''' and reselects the selected rows and scrolls to the bottom. Keeping or clearing re-adds only the
''' selected or only the unselected rows, and leaves the grid untouched when that list is empty. On
''' Error Resume Next skips any failing statement.
''' </summary>
Public Class ManageDataGridClass

    Public Shared Sub MoveSelectedUp(ByVal Datagrid As DataGridView)
        On Error Resume Next
        Dim tmpList As New List(Of DataGridViewRow)
        Dim tmpList2 As New List(Of DataGridViewRow)
        For Each item As DataGridViewRow In Datagrid.Rows
            If (item.Selected = False) Then tmpList2.Add(item) Else tmpList.Add(item)
        Next

        If tmpList.Count > 0 Or tmpList2.Count > 0 Then Datagrid.Rows.Clear()
        For Each item As DataGridViewRow In tmpList
            Datagrid.Rows.Add(item)
            Datagrid.Item(0, Datagrid.Rows.Count - 1).Selected = True
        Next
        For Each item As DataGridViewRow In tmpList2
            Datagrid.Rows.Add(item)
        Next
        Datagrid.FirstDisplayedScrollingRowIndex = 0
    End Sub
    Public Shared Sub MoveSelectedDown(ByVal Datagrid As DataGridView)
        On Error Resume Next
        Dim tmpList As New List(Of DataGridViewRow)
        Dim tmpList2 As New List(Of DataGridViewRow)
        For Each item As DataGridViewRow In Datagrid.Rows
            If (item.Selected = False) Then tmpList2.Add(item) Else tmpList.Add(item)
        Next

        If tmpList.Count > 0 Or tmpList2.Count > 0 Then Datagrid.Rows.Clear()
        For Each item As DataGridViewRow In tmpList2
            Datagrid.Rows.Add(item)
        Next
        Datagrid.ClearSelection()
        For Each item As DataGridViewRow In tmpList
            Datagrid.Rows.Add(item)
            Datagrid.Item(0, Datagrid.Rows.Count - 1).Selected = True
        Next
        Datagrid.FirstDisplayedScrollingRowIndex = Datagrid.Rows.Count - 1
    End Sub
    Public Shared Sub KeepSelected(ByVal Datagrid As DataGridView)
        On Error Resume Next
        Dim tmpList As New List(Of DataGridViewRow)
        For Each item As DataGridViewRow In Datagrid.Rows
            If (item.Selected = True) Then tmpList.Add(item)
        Next

        If tmpList.Count > 0 Then Datagrid.Rows.Clear()
        For Each item As DataGridViewRow In tmpList
            Datagrid.Rows.Add(item)
        Next
    End Sub
    Public Shared Sub ClearSelected(ByVal Datagrid As DataGridView)
        On Error Resume Next
        Dim tmpList As New List(Of DataGridViewRow)
        For Each item As DataGridViewRow In Datagrid.Rows
            If (item.Selected = False) Then tmpList.Add(item)
        Next

        If tmpList.Count > 0 Then Datagrid.Rows.Clear()
        For Each item As DataGridViewRow In tmpList
            Datagrid.Rows.Add(item)
        Next
    End Sub

End Class
