Imports System.Reflection
Imports SearchTreeLib

Public Class SearchTreeTests

    ' A mouse down on a column border is shifted off it, so no column drag starts.
    <Fact>
    Public Sub MouseDownOnColumnBorderIsShiftedOffIt()
        Using f As New Form, grid As New SearchTree
            Dim t As New DataTable("t")
            t.Columns.Add("A") : t.Columns.Add("B")
            t.Rows.Add("1", "2")
            grid.Dock = DockStyle.Fill
            f.Controls.Add(grid)
            f.Show()
            grid.DataSource = t
            ' DoEvents lets the grid take in its bound columns before HitTest looks for a column
            ' border.
            Application.DoEvents()
            Dim border As Point = Point.Empty
            ' Scans y = 25 left to right and keeps the first x that HitTest reports as
            ' ColumnResize.
            For x As Integer = 0 To grid.Width - 1
                If grid.HitTest(x, 25).Type = DataGrid.HitTestType.ColumnResize Then border = New Point(x, 25) : Exit For
            Next
            ' If no border was found, border is still Point.Empty, so the test fails here instead
            ' of testing point (0, 0).
            Assert.NotEqual(Point.Empty, border)
            ' ReplaceMouseEventArgs is non-public, so it is reached by reflection.
            Dim replace As MethodInfo = GetType(SearchTree).GetMethod("ReplaceMouseEventArgs", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim moved As MouseEventArgs = CType(replace.Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, border.X, border.Y, 0)}), MouseEventArgs)
            Assert.NotEqual(DataGrid.HitTestType.ColumnResize, grid.HitTest(moved.X, moved.Y).Type)
            ' Only the X coordinate may change; Y must stay as sent.
            Assert.Equal(border.Y, moved.Y)
        End Using
    End Sub

End Class
