Imports MikroTikAid.Library

Public Class LibraryTests

    ''' <summary>
    ''' Builds the grid on the shared UI thread, as every test control must be, with the new-row
    ''' line off so that only the given rows are sorted; returns one column's cells joined by
    ''' commas.
    ''' </summary>
    Private Function SortedColumn(compare As GridViewSortCompare, column As Integer, ParamArray rows()() As String) As String
        Return FormRunner.OnUiThread(Function()
                                         Using grid As New DataGridView
                                             grid.AllowUserToAddRows = False
                                             grid.Columns.Add("A", "A")
                                             grid.Columns.Add("B", "B")
                                             For Each row As String() In rows
                                                 grid.Rows.Add(row)
                                             Next
                                             grid.Sort(compare)
                                             Return String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(column).Value.ToString))
                                         End Using
                                     End Function)
    End Function

    <Fact>
    Public Sub SortComparesNumbersAsNumbersAndTextAsText()
        Dim numeric As New GridViewSortCompare
        numeric.Add(0, GridViewSortDirections.NumericDescending)
        ' Descending by number puts -45 above -60, and the test shows that -9x, which is not a
        ' plain number, goes first.
        Assert.Equal("-9x,-45,-60", SortedColumn(numeric, 0, {"-60", ""}, {"-45", ""}, {"-9x", ""}))
        Dim text As New GridViewSortCompare
        text.Add(0, GridViewSortDirections.StringAscending)
        ' As text, the same cells order by character after the minus sign: '4' before '6' before
        ' '9'.
        Assert.Equal("-45,-60,-9x", SortedColumn(text, 0, {"-60", ""}, {"-9x", ""}, {"-45", ""}))
    End Sub

    <Fact>
    Public Sub SortUsesTheNextKeyOnlyForEqualRows()
        Dim compare As New GridViewSortCompare
        compare.Add(0, GridViewSortDirections.StringAscending)
        compare.Add(1, GridViewSortDirections.NumericAscending)
        ' Column 0 decides first, so the b row is last despite its 1; the two a rows fall to
        ' column 1, compared as numbers, which puts 3 before 10.
        Assert.Equal("3,10,1", SortedColumn(compare, 1, {"b", "1"}, {"a", "10"}, {"a", "3"}))
    End Sub

    <Fact>
    Public Sub ProfileKeepsSectionsApartAndCutsToTheBuffer()
        Dim file As String = IO.Path.GetTempFileName
        WritePrivateProfileString("One", "Key", "first", file)
        WritePrivateProfileString("Two", "Key", "second", file)
        WritePrivateProfileString("One", "Key", "changed", file)
        Dim buffer As String = New String(" "c, 5)
        ' A buffer size of 5 holds four characters and the terminator, so the replaced value
        ' 'changed' comes back cut to 'chan' and 4 is returned.
        Assert.Equal(4, GetPrivateProfileString("One", "Key", "", buffer, 5, file))
        Assert.Equal("chan", buffer.Substring(0, 4))
        Assert.Equal(6, GetPrivateProfileString("Two", "Key", "", buffer, 128, file))
        Assert.Equal("second", buffer)
        ' A missing key with an empty default gives 0.
        Assert.Equal(0, GetPrivateProfileString("Two", "Missing", "", buffer, 128, file))
        IO.File.Delete(file)
    End Sub

End Class
