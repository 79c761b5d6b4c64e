''' <summary>
''' Shows a summary grid above a contract grid, each bound in Load to sample rows.
''' </summary>
Public Class ExampleForm
    Inherits Form

    Private ReadOnly summary As New totalGrid("Итоги") With {.Dock = DockStyle.Fill}
    Private ReadOnly detail As New totalGrid("Договоры") With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "totalGrid"
        Size = New Size(1000, 500)
        Dim layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .RowCount = 2, .ColumnCount = 1}
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 50))
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 50))
        layout.Controls.Add(summary, 0, 0)
        layout.Controls.Add(detail, 0, 1)
        Controls.Add(layout)
    End Sub

    ' Bound here rather than in New: under Mono, columns bound before the handle exists are built
    ' again when it is created, and their headers are lost.
    Private Sub ExampleForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim totals As New DataTable()
        totals.Columns.Add("Лесничество")
        totals.Columns.Add("Договоров", GetType(Integer))
        totals.Columns.Add("Площадь", GetType(Decimal))
        totals.Columns.Add("Сервитутов", GetType(Integer))
        totals.Columns.Add("ПлощадьСервитутов", GetType(Decimal))
        summary.DataSource = totals

        Dim contracts As New DataTable()
        contracts.Columns.Add("Лесничество")
        contracts.Columns.Add("Номер")
        contracts.Columns.Add("Дата", GetType(Date))
        contracts.Columns.Add("Всего", GetType(Decimal))
        contracts.Columns.Add("Хвойное", GetType(Decimal))
        contracts.Columns.Add("Твердолиственное", GetType(Decimal))
        contracts.Columns.Add("Мягколиственное", GetType(Decimal))
        detail.DataSource = contracts

        ' More rows than the grids show: Mono's DataGridView hides an unneeded vertical bar on every
        ' paint, and totalGrid shows it again, so a grid whose rows all fit is repainted without end.
        For i = 1 To 40
            totals.Rows.Add("Лесничество " & i, i, i * 12.5D, i Mod 4, i * 0.5D)
            contracts.Rows.Add("Лесничество " & i, i & "/2019", #1/9/2019#.AddDays(i * 7), i * 0.4D, i * 0.2D, i * 0.1D, i * 0.1D)
        Next
    End Sub

    <STAThread>
    Shared Sub Main()
        Application.Run(New ExampleForm())
    End Sub

End Class
