''' <summary>
''' Binds plain DataTables to totalGrid and checks what each mode builds. It checks the header texts
''' given to the bound columns, the summary mode's read-only settings and column widths, and how
''' widths are shared out again after a resize. Bound does the shared setup, and Headers reads the
''' header texts back in column order.
''' </summary>
Public Class TotalGridTests

    ' Binds a table of the given number of columns, as a caller does; the grid's own
    ' BindingContext lets it build its columns without a form.
    Private Shared Function Bound(mode As String, columns As Integer) As totalGrid
        Dim table As New DataTable()
        For i = 1 To columns
            table.Columns.Add("c" & i)
        Next
        Dim grid As New totalGrid(mode)
        grid.BindingContext = New BindingContext()
        grid.Width = 900
        grid.DataSource = table
        Return grid
    End Function

    Private Shared Function Headers(grid As totalGrid) As String()
        Return grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray()
    End Function

    <Fact>
    Public Sub SummaryModeShowsFiveHeadersReadOnlyWithFirstColumn180()
        Dim grid = Bound("Итоги", 5)

        ' The table's columns are named c1 to c5, so these texts come from the mode and not from
        ' the table.
        Assert.Equal({"Наименование лесничества", "Количество договоров из 6 ОИП, в шт",
                      "Площадь договоров из 6 ОИП, в га", "Количество договоров по сервитуту, в шт",
                      "Площадь договоров по сервитуту, в га"}, Headers(grid))
        Assert.True(grid.ReadOnly)
        Assert.False(grid.RowHeadersVisible)
        Assert.False(grid.AllowUserToAddRows)
        Assert.Equal(180, grid.Columns(0).Width)
        ' A single distinct width means every column after the first has the same width.
        Assert.Single(grid.Columns.Cast(Of DataGridViewColumn).Skip(1).Select(Function(c) c.Width).Distinct())
    End Sub

    <Fact>
    Public Sub OtherModeShowsSevenContractHeaders()
        Dim grid = Bound("Договоры", 7)

        Assert.Equal({"Наименование лесничества", "Номер договора", "Дата договора",
                      "Заготовка древесины от других видов(1), всего," & vbCrLf & "тыс м3",
                      "Заготовка древесины от других видов(1), хвойное, " & vbCrLf & "тыс м3",
                      "Заготовка древесины от других видов(1), твердолист.," & vbCrLf & "тыс м3",
                      "Заготовка древесины от других видов(1), мягколист.," & vbCrLf & "тыс м3"}, Headers(grid))
    End Sub

    <Fact>
    Public Sub ResizeSharesNewWidthAndEmptyTableIsLeftAlone()
        Dim grid = Bound("Итоги", 5)
        Dim before = grid.Columns(1).Width

        grid.Width = 1200

        For i = 1 To 4
            ' Widening by 300 gives 75 more to each of the four columns after the first, and the
            ' range allows a pixel of rounding.
            Assert.InRange(grid.Columns(i).Width - before, 74, 76)
        Next

        ' With no columns bound, the resize must not throw and the grid keeps no columns.
        Dim empty = Bound("Итоги", 0)
        empty.Width = 1200
        Assert.Empty(empty.Columns)
    End Sub

End Class
