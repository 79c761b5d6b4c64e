' Read-only DataGridView that sets its styling in the constructor and, depending on the mode
' passed in, relabels its columns from one of two fixed header lists. Binding a data source
' triggers ViewUpdate, which sets header texts by column index and then calls Resizeing. Resizing
' the control calls Resizeing again, which keeps the first column at 180 pixels and shares the
' rest of the width equally. A VisibleChanged handler re-shows the vertical scroll bar whenever it
' is hidden.
Imports System.Windows.Forms
Imports System.Drawing

Public Class totalGrid
    Inherits DataGridView

    ''' <summary>
    ''' Pixel offsets used only to place the vertical scroll bar and to reduce the width shared
    ''' among the columns.
    ''' </summary>
    Private CAPTIONHEIGHT As Integer = 2
    Private BORDERWIDTH As Integer = 2
    Private MODE_ As String = ""
    ''' <summary>
    ''' Setting mode after construction does not change which header list is used; that choice is
    ''' made once in the constructor.
    ''' </summary>
    Public Property mode As String
        Get
            Return MODE_
        End Get
        Set(value As String)
            MODE_ = value
        End Set
    End Property

    Sub New(mode_val As String)
        'Constructor.
        VerticalScrollBar.Visible = True
        ' Resizeing and ViewUpdate take no parameters; VB's relaxed delegate conversion lets them
        ' handle these EventHandler events.
        AddHandler VerticalScrollBar.VisibleChanged, AddressOf ShowScrollBars
        AddHandler Me.SizeChanged, AddressOf Resizeing
        AddHandler Me.DataSourceChanged, AddressOf ViewUpdate
        RowHeadersVisible = False
        Me.ReadOnly = True
        EnableHeadersVisualStyles = False
        BorderStyle = BorderStyle.FixedSingle
        ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single

        With ColumnHeadersDefaultCellStyle
            .BackColor = Color.DimGray
            .ForeColor = Color.LightGray
            .Font = New Font("Arial", 9, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With DefaultCellStyle
            .SelectionBackColor = Color.LightGray
            .SelectionForeColor = Color.DimGray
        End With

        CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
        AllowUserToResizeRows = False
        AllowUserToAddRows = False  'строка ввода новой записи

        MODE_ = mode_val
        ' Field initializers for the header lists run before this body, so both lists are already
        ' filled even though they are declared below. Any mode other than "Итоги" selects the
        ' contract headers.
        nameHeaders = IIf(mode_val = "Итоги", nameHeaders_Итоги, nameHeaders_Договоры)
    End Sub

    Dim nameHeaders_Итоги As New List(Of String) From {
        "Наименование лесничества", "Количество договоров из 6 ОИП, в шт",
        "Площадь договоров из 6 ОИП, в га", "Количество договоров по сервитуту, в шт", "Площадь договоров по сервитуту, в га"
        }

    Dim nameHeaders_Договоры As New List(Of String) From {
        "Наименование лесничества", "Номер договора", "Дата договора",
         "Заготовка древесины от других видов(1), всего," & vbCrLf & "тыс м3",
        "Заготовка древесины от других видов(1), хвойное, " & vbCrLf & "тыс м3",
        "Заготовка древесины от других видов(1), твердолист.," & vbCrLf & "тыс м3",
        "Заготовка древесины от других видов(1), мягколист.," & vbCrLf & "тыс м3"
        }

    Dim nameHeaders As List(Of String)
    ''' <summary>
    ''' Runs on each visibility change; when the bar has just been hidden it is moved to the right
    ''' edge and shown again. For a 400x300 client area and a 17-pixel bar it goes to (381, 2) with
    ''' size 17x296.
    ''' </summary>
    Private Sub ShowScrollBars(sender As Object, e As EventArgs)
        Dim w As Integer
        If Not VerticalScrollBar.Visible Then
            w = VerticalScrollBar.Width
            VerticalScrollBar.Location = New Point(Me.ClientRectangle.Width - w - BORDERWIDTH, CAPTIONHEIGHT)
            VerticalScrollBar.Size = New Size(w, Me.ClientRectangle.Height - CAPTIONHEIGHT - BORDERWIDTH)
            VerticalScrollBar.Show()
        End If
    End Sub

    Public Overloads Sub Resizeing()
        If Columns.Count > 0 Then
            Columns(0).Width = 180
            ' The width left after the first column, the border and the scroll bar is split
            ' evenly: Width 900 with a 17-pixel bar and five columns gives (900-2-180-17)/4 =
            ' 175.25, rounded to 175 on conversion to Integer. With only one column the divisor is
            ' zero, the Double result is infinite and the conversion throws OverflowException.
            Dim widthColumns As Integer = (Me.Width - BORDERWIDTH - Columns(0).Width - (VerticalScrollBar.Width)) / (Columns.Count - 1)
            Console.WriteLine("RESIZE     width: {0}   cntColumns: {1} ({2}:{3})",
                              Me.Width, Columns.Count,
                              Me.Width - BORDERWIDTH - Columns(0).Width - (VerticalScrollBar.Width),
                              widthColumns)

            For nntc = 1 To Columns.Count - 1
                Columns(nntc).Width = widthColumns
            Next nntc
        End If
    End Sub

    Public Overloads Sub ViewUpdate()
        ' Header names are taken by position, so the bound source may have at most five columns in
        ' Итоги mode or seven otherwise; any extra column makes the list index throw.
        For nntc = 0 To Columns.Count - 1
            Columns(nntc).HeaderText = nameHeaders(nntc)
        Next nntc

        ' Columns created by the new data source are sized here, because otherwise only
        ' SizeChanged triggers Resizeing.
        Resizeing()
    End Sub

End Class
