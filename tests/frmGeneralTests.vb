<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests share process-wide state, namely Application.Idle handlers, open forms and the PATH
''' variable, so they rely on the assembly-level setting above that stops them from running in
''' parallel.
''' </summary>
Public Class frmGeneralTests
    ''' <summary>
    ''' Root is found by going four directory levels up from the test output directory, and the
    ''' sample and test report files are located relative to it.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Private Shared ReadOnly Sample As String = Path.Combine(Root, "sample", "report.txt")

    ''' <summary>
    ''' Runs act and answers each dialog it opens: the file dialog with fileName, a message box with
    ''' OK. Returns the message box text, or Nothing when none was shown.
    ''' </summary>
    Private Shared Function Answer(fileName As String, act As Action) As String
        ' This stays Nothing unless a form exposing the msgbox_text field is seen while act runs.
        Dim message As String = Nothing
        ' The handler fires whenever the message loop of a modal dialog opened by act goes idle,
        ' which is how dialogs get answered without blocking the test.
        Dim onIdle As EventHandler =
            Sub()
                ' OpenForms is copied to an array first, because clicking a button closes a form
                ' and would otherwise change the collection while it is being enumerated.
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then message = text.GetValue(dialog)
                    ' The file name box is found by its initial text of *.txt, and it is only
                    ' filled in when such a combo box exists on the form.
                    Dim nameBox = Find(Of ComboBox)(dialog, "*.txt")
                    If nameBox IsNot Nothing Then nameBox.Text = fileName
                    ' A form that has msgbox_text is treated as a message box and closed with OK;
                    ' any other form gets its Open button clicked.
                    Dim button = Find(Of Button)(dialog, If(text Is Nothing, "Open", "OK"))
                    If button IsNot Nothing Then button.PerformClick()
                Next
            End Sub
        AddHandler Application.Idle, onIdle
        Try
            act()
        Finally
            ' The handler is removed even if act throws, so dialogs opened by later tests are not
            ' answered with this test's fileName.
            RemoveHandler Application.Idle, onIdle
        End Try
        Return message
    End Function

    ''' <summary>
    ''' The search is depth-first over nested controls and returns the first control of type T whose
    ''' Text matches exactly. The parent itself is never tested, and the result is Nothing when no
    ''' match exists.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(parent As Control, text As String) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso child.Text = text Then Return child
            Dim found = Find(Of T)(child, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function Rows(form As frmGeneral) As String()
        ' Each row becomes its subitems after the first, joined by " | ". For example, subitems x,
        ' a and b give "a | b", because the first subitem holds the item's own text.
        Return form.LV.Items.Cast(Of ListViewItem).Select(
            Function(row) String.Join(" | ", row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(cell) cell.Text))).ToArray()
    End Function

    <Fact>
    Public Sub OpeningAReportAtStartShowsOneRowPerOperation()
        Using form As New frmGeneral
            ' Showing the form opens a file dialog at startup, and Answer supplies the sample path
            ' to it.
            Answer(Sample, AddressOf form.Show)
            Dim day = "15 декабря 2026 г. | "
            Assert.Equal({
                day & "09:00:00 | Открытие смены | 1 | 1 | 7 | Номер смены - 12",
                day & "09:02:10 | Внесение наличных | 1 | 2 | 7 | Cумма внесения=1000.00, тип чека - 0, номер смены - 12",
                day & "09:05:00 | Открытие чека | 1 | 3 | 7 | Продажа, номер смены - 12",
                day & "09:05:10 | Товарная позиция в чеке | 1 | 3 | 7 | Цена без скидки=19.90, количество - 2, сумма без скидки - 39.80, тип чека - продажа, номер смены - 12, цена со скидкой - 18.90, сумма со скидкой - 37.80, код фискального регистратора - 1, код товара - 1001, артикул - A-100, штрихкод - 4600000000017",
                day & "09:05:20 | Скидка на позицию в чеке | 1 | 3 | 7 | Тип скидки - ручная, сумма скидки - 2.00, тип чека - продажа, номер смены - 12, код схемы скидок - 3, код скидки - 8",
                day & "09:05:30 | Товарная позиция в чеке в суммирующем режиме | 1 | 3 | 7 | Цена без скидки=250.00, количество - 1, сумма без скидки - 250.00, тип чека - продажа, номер смены - 12, цена со скидкой - 250.00, сумма со скидкой - 250.00, код фискального регистратора - 1, код товара - 2002, артикул - B-200, штрихкод - 4600000000024, акцизная марка - EXCISE-1, код алкогольной продукции - ALC-77",
                day & "09:05:40 | Скидка на чек | 1 | 3 | 7 | Тип скидки - автоматическая, сумма скидки - 1.00, тип чека - продажа, номер смены - 12, код схемы скидок - 4, код скидки - 9",
                day & "09:05:50 | Оплата в чеке | 1 | 3 | 7 | Вид оплаты - наличные, сумма оплаты - 286.80, тип чека - продажа, номер смены - 12",
                day & "09:06:00 | Закрытие чека | 1 | 3 | 7 | Дисконтная карта: CARD-5, Cумма чека=286.80, тип чека - продажа, номер смены - 12",
                day & "09:30:00 | Изъятие наличных | 1 | 4 | 7 | Cумма изъятия=500.00, тип чека - 0, номер смены - 12",
                day & "09:40:00 | 99 | 1 | 5 | 7 | ",
                day & "18:00:00 | Закрытие смены (Z-отчёт) | 1 | 6 | 7 | Выручка за смену=1286.80, наличность в кассе - 786.80, сменный итог (сумма продаж) - 1286.80, номер смены - 12"}, Rows(form))
            ' The first row and the last, twelfth row are expected to be drawn in different
            ' colours.
            Assert.Equal(Color.Blue, form.LV.Items(0).ForeColor)
            Assert.Equal(Color.Green, form.LV.Items(11).ForeColor)
            Assert.Equal("ReporttxtViewer - " & Sample, form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OpenMenuReplacesTheRowsWithAnotherReport()
        Dim sales = Path.Combine(Root, "tests", "sales.txt")
        Using form As New frmGeneral
            Answer(Sample, AddressOf form.Show)
            ' The menu item opens the file dialog again, and the second file must replace the rows
            ' rather than append to them.
            Answer(sales, AddressOf form.ОткрытьToolStripMenuItem.PerformClick)
            Dim day = "16 декабря 2026 г. | "
            Assert.Equal({
                day & "10:00:00 | Открытие чека | 2 | 8 | 9 | Возврат, номер смены - 13",
                day & "10:00:10 | Товарная позиция в чеке в суммирующем режиме | 2 | 8 | 9 | Цена без скидки=50.00, количество - 1, сумма без скидки - 50.00, тип чека - возврат, номер смены - 13, цена со скидкой - 50.00, сумма со скидкой - 50.00, код фискального регистратора - 1",
                day & "10:00:20 | Оплата в чеке | 2 | 8 | 9 | Вид оплаты - по карте, сумма оплаты - 50.00, тип чека - возврат, номер смены - 13",
                day & "10:00:30 | Закрытие чека | 2 | 8 | 9 | Cумма чека=50.00, тип чека - возврат, номер смены - 13"}, Rows(form))
            ' The column count must stay at 8 after reopening, so reloading a report must not add
            ' columns again.
            Assert.Equal(8, form.LV.Columns.Count)
            Assert.Equal("ReporttxtViewer - " & sales, form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnARowShowsItsDetails()
        ' OnMouseDoubleClick is protected, so it is reached through reflection to simulate a
        ' double-click without real mouse input.
        Dim doubleClick = GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using form As New frmGeneral
            Answer(Sample, AddressOf form.Show)
            Dim click As Action = Sub() doubleClick.Invoke(form.LV, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
            ' The focused item, the fifth row, is the one whose details are expected in the
            ' message box.
            form.LV.Items(4).Focused = True
            ' Answer is given Nothing because only a message box is expected here, and it returns
            ' that box's text for the comparison.
            Assert.Equal(String.Join(vbNewLine, "Номер операции - 5", "Дата и время - 15 декабря 2026 г.  09:05:20",
                "Тип операции - Скидка на позицию в чеке", "", "Тип скидки - ручная", " сумма скидки - 2.00",
                " тип чека - продажа", " номер смены - 12", " код схемы скидок - 3", " код скидки - 8", ""), Answer(Nothing, click))
        End Using
    End Sub

    <Fact>
    Public Sub ResizingTheWindowResizesTheTable()
        Using form As New frmGeneral
            Answer(Sample, AddressOf form.Show)
            ' The window state is set to Normal first, because setting Size has no visible effect
            ' on a maximized form.
            form.WindowState = FormWindowState.Normal
            form.Size = New Size(700, 500)
            ' A form size of 700 by 500 is expected to give a list of 660 by 420, that is 40
            ' pixels narrower and 80 pixels shorter.
            Assert.Equal(New Size(660, 420), form.LV.Size)
        End Using
    End Sub

    <Fact>
    Public Sub CheckForUpdatesOpensTheUpdatePage()
        Dim searchPath = Environment.GetEnvironmentVariable("PATH")
        ' The stubs directory is put first in PATH using a colon separator, so any program the
        ' menu item launches by name is looked up there before anywhere else.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "stubs") & ":" & searchPath)
        Try
            Using form As New frmGeneral
                form.ПроверитьОбновленияToolStripMenuItem.PerformClick()
            End Using
        Finally
            ' PATH is restored in Finally so that the other tests see the original search path.
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
    End Sub
End Class
