''' <summary>
''' Loads a semicolon-separated cash register log chosen by the user, turns each data line into one
''' row of the list view, and shows a row's details in a message box on double-click. The Load
''' handler both builds the columns and fills the rows. The Open menu item clears the shared file
''' path and the list, then calls that handler again, so the empty path is what makes Load ask for a
''' file. SetStatus reports progress in the window title next to the current file path.
''' GetOperationType turns the numeric code in field 3 into the type column, while Load's Select
''' Case on the same code builds the details column that the double-click splits apart.
''' </summary>
Public Class frmGeneral
    ''' <summary>
    ''' Path of the open report; an empty value tells Load to show the file dialog, and SetStatus
    ''' puts the path in the title.
    ''' </summary>
    Private FileReport As String = ""
    Private FileReportString As String = ""
    Private FileReportArray() As String = {""}
    Private OpenNewForm()
    Private Sub frmGeneral_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Clearing the items first means a repeated call to Load starts from an empty list.
            LV.Items.Clear()
            SetStatus("Создание таблицы...")
            With LV
                .View = View.Details
                .GridLines = True
                ' создание списка LV
                .Columns.Add("№ операции")
                ' The double-click handler reads cells by index, and these indices follow the
                ' order the columns are added here: 0 operation number, 1 date, 2 time, 3 type, 7
                ' details. Adding or moving a column shifts those indices.
                .Columns.Add("Дата", 150)
                .Columns.Add("Время")
                .Columns.Add("Тип операции", 150)
                .Columns.Add("№ кассы", 25)
                .Columns.Add("№ документа", 50)
                .Columns.Add("Табельный номер кассира", 25)
                .Columns.Add("Детали", 1000)

                .FullRowSelect = True

            End With
            ' открытие файла; проверка
            If FileReport = "" Then
                ' открытие файла
                SetStatus("Открытие файла отчёта...")
                ' The filter offers report*.txt and sales*.txt files, and the preset name *.txt
                ' appears as the initial file name in the dialog.
                OpenFileDialog1.DefaultExt = ".txt"
                OpenFileDialog1.Filter = "Файл отчёта|report*.txt| Файл отчёта2|sales*.txt"
                OpenFileDialog1.FileName = "*.txt"
                Dim dialogAnswer As DialogResult = OpenFileDialog1.ShowDialog()
                ' проверка что пользователь выбрал файл
                SetStatus("Проверка существования файла...")
                ' Cancelling the dialog reaches the End in the Else branch, which closes the whole
                ' application, also when the dialog was opened from the Open menu.
                If dialogAnswer = DialogResult.OK Then
                    ' чтение файла
                    FileReport = OpenFileDialog1.FileName
                    Me.Text = Application.ProductName & " - " & FileReport

                    SetStatus("Чтение файла отчёта...")
                    ' The whole file is read into memory at once and then split into lines;
                    ' FileReportString and FileReportArray keep that text after Load returns.
                    FileReportString = FileIO.FileSystem.ReadAllText(FileReport)
                    SetStatus("Создание массива данных...")
                    FileReportArray = FileReportString.Split(vbNewLine)

                    ' сортировка полученных данных
                    SetStatus("Сортировка полученных данных...")
                    Dim buffer() As String
                    ' The first three lines and the last line are skipped. For a split that gives
                    ' 10 entries, i runs from 3 to 8, producing six rows. Each remaining line must
                    ' be a record whose fields are separated by semicolons.
                    For i As Integer = 3 To FileReportArray.Count - 2 Step 1
                        buffer = FileReportArray(i).Split(";")
                        ' The counter compares the current index with Count - 2, so for 10 entries
                        ' it goes from "3 of 8" to "8 of 8".
                        SetStatus("Сортировка полученных данных: " & i & " из " & FileReportArray.Count - 2 & "...")
                        With LV.Items
                            ' Field 0 becomes the item text and fields 1 to 6 fill the next six
                            ' columns. Each Case below adds exactly one details cell, which keeps
                            ' every row at eight cells.
                            With .Add(buffer(0))
                                Dim Data As String = ""
                                ' CDate parses field 1 using the current culture. Text it cannot
                                ' parse throws an exception, and the Catch then shows the message
                                ' and ends the program.
                                .SubItems.Add(CDate(buffer(1)).ToLongDateString) 'дата
                                .SubItems.Add(buffer(2)) ' время
                                .SubItems.Add(GetOperationType(buffer(3))) ' тип оперции
                                .SubItems.Add(buffer(4)) ' № кассы
                                .SubItems.Add(buffer(5)) ' № документа
                                .SubItems.Add(buffer(6)) 'Табельный номер кассира
                                ' подготавливаем данные для вывода в основную таблицу
                                Select Case buffer(3)
                                    Case Is = 42 ' открытие чека
                                        ' A flag other than 0 or 1 leaves Data empty here, so the
                                        ' text starts directly with the shift number.
                                        If CDbl(buffer(12)) = 0 Then Data = "Продажа, "
                                        If CDbl(buffer(12)) = 1 Then Data = "Возврат, "
                                        Data = Data & "номер смены - " & buffer(13)

                                        .SubItems.Add(Data)

                                    Case Is = 55 ' закрытие чека
                                        If Not buffer(7) = "" Then Data = "Дисконтная карта: " & buffer(7) & ", "
                                        Data = Data & "Cумма чека=" & buffer(11)
                                        ' Unlike the receipt-opening case, any flag other than 0
                                        ' is shown as a return.
                                        If CDbl(buffer(12)) = 0 Then Data = Data & ", тип чека - продажа" Else Data = Data & ", тип чека - возврат"
                                        Data = Data & ", номер смены - " & buffer(13)
                                        .SubItems.Add(Data)

                                    Case Is = 50 ' внесение наличных
                                        Data = "Cумма внесения=" & buffer(11)
                                        ' For cash in and cash out, field 12 is printed as it
                                        ' stands instead of being mapped to sale or return.
                                        Data = Data & ", тип чека - " & buffer(12)
                                        Data = Data & ", номер смены - " & buffer(13)
                                        .SubItems.Add(Data)

                                    Case Is = 51 ' изъятие наличных
                                        Data = "Cумма изъятия=" & buffer(11)
                                        Data = Data & ", тип чека - " & buffer(12)
                                        Data = Data & ", номер смены - " & buffer(13)
                                        .SubItems.Add(Data)

                                    ' Codes 1 and 11 build identical text. These records need at
                                    ' least 39 fields because field 38 is read.
                                    Case Is = 1 ' товарная позиция в чеке в суммирующем режиме
                                        Data = "Цена без скидки=" & buffer(9)
                                        Data = Data & ", количество - " & buffer(10)
                                        Data = Data & ", сумма без скидки - " & buffer(11)
                                        If CDbl(buffer(12)) = 0 Then Data = Data & ", тип чека - продажа" Else Data = Data & ", тип чека - возврат"
                                        Data = Data & ", номер смены - " & buffer(13)
                                        Data = Data & ", цена со скидкой - " & buffer(14)
                                        Data = Data & ", сумма со скидкой - " & buffer(15)
                                        Data = Data & ", код фискального регистратора - " & buffer(16)
                                        ' Optional fields 7, 17, 18, 33 and 38 are appended only
                                        ' when they are non-empty, so a missing code or barcode
                                        ' leaves no empty label.
                                        If Not buffer(7) = "" Then Data = Data & ", код товара - " & buffer(7)
                                        If Not buffer(17) = "" Then Data = Data & ", артикул - " & buffer(17)
                                        If Not buffer(18) = "" Then Data = Data & ", штрихкод - " & buffer(18)
                                        If Not buffer(33) = "" Then Data = Data & ", акцизная марка - " & buffer(33)
                                        If Not buffer(38) = "" Then Data = Data & ", код алкогольной продукции - " & buffer(38)
                                        .SubItems.Add(Data)

                                    Case Is = 11 ' товарная позиция в чеке
                                        Data = "Цена без скидки=" & buffer(9)
                                        Data = Data & ", количество - " & buffer(10)
                                        Data = Data & ", сумма без скидки - " & buffer(11)
                                        If CDbl(buffer(12)) = 0 Then Data = Data & ", тип чека - продажа" Else Data = Data & ", тип чека - возврат"
                                        Data = Data & ", номер смены - " & buffer(13)
                                        Data = Data & ", цена со скидкой - " & buffer(14)
                                        Data = Data & ", сумма со скидкой - " & buffer(15)
                                        Data = Data & ", код фискального регистратора - " & buffer(16)
                                        If Not buffer(7) = "" Then Data = Data & ", код товара - " & buffer(7)
                                        If Not buffer(17) = "" Then Data = Data & ", артикул - " & buffer(17)
                                        If Not buffer(18) = "" Then Data = Data & ", штрихкод - " & buffer(18)

                                        If Not buffer(33) = "" Then Data = Data & ", акцизная марка - " & buffer(33)
                                        If Not buffer(38) = "" Then Data = Data & ", код алкогольной продукции - " & buffer(38)
                                        .SubItems.Add(Data)

                                    Case Is = 62 ' открытие смены
                                        Data = "Номер смены - " & buffer(13)
                                        .SubItems.Add(Data)
                                        ' Shift-opening rows are drawn in blue and shift-closing
                                        ' rows in green, so each shift's boundaries stand out in
                                        ' the list.
                                        .ForeColor = Color.Blue

                                    Case Is = 63 ' закрытие смены (Z-отчёт)
                                        Data = "Выручка за смену=" & buffer(9)
                                        Data = Data & ", наличность в кассе - " & buffer(10)
                                        Data = Data & ", сменный итог (сумма продаж) - " & buffer(11)
                                        Data = Data & ", номер смены - " & buffer(13)
                                        .SubItems.Add(Data)
                                        .ForeColor = Color.Green

                                    Case Is = 41 ' оплата в чеке
                                        ' Payment kind 1 is cash and 2 is card. Any other value
                                        ' leaves Data empty, so the text then begins with ", сумма
                                        ' оплаты".
                                        If CDbl(buffer(8)) = 1 Then Data = "Вид оплаты - наличные"
                                        If CDbl(buffer(8)) = 2 Then Data = "Вид оплаты - по карте"
                                        Data = Data & ", сумма оплаты - " & buffer(11)
                                        If CDbl(buffer(12)) = 0 Then Data = Data & ", тип чека - продажа"
                                        If CDbl(buffer(12)) = 1 Then Data = Data & ", тип чека - возврат"
                                        Data = Data & ", номер смены - " & buffer(13)
                                        .SubItems.Add(Data)

                                    Case Is = 17 ' скидка на позицию в чеке
                                        ' Field 9 equal to 1 marks a manual discount, and every
                                        ' other value is reported as automatic. Codes 17 and 37
                                        ' build the same text.
                                        If CDbl(buffer(9)) = 1 Then Data = "Тип скидки - ручная" Else Data = "Тип скидки - автоматическая"
                                        Data = Data & ", сумма скидки - " & buffer(11)
                                        If CDbl(buffer(12)) = 0 Then Data = Data & ", тип чека - продажа" Else Data = Data & ", тип чека - возврат"
                                        Data = Data & ", номер смены - " & buffer(13)
                                        Data = Data & ", код схемы скидок - " & buffer(14)
                                        Data = Data & ", код скидки - " & buffer(15)
                                        .SubItems.Add(Data)

                                    Case Is = 37 ' скидка на чек
                                        If CDbl(buffer(9)) = 1 Then Data = "Тип скидки - ручная" Else Data = "Тип скидки - автоматическая"
                                        Data = Data & ", сумма скидки - " & buffer(11)
                                        If CDbl(buffer(12)) = 0 Then Data = Data & ", тип чека - продажа" Else Data = Data & ", тип чека - возврат"
                                        Data = Data & ", номер смены - " & buffer(13)
                                        Data = Data & ", код схемы скидок - " & buffer(14)
                                        Data = Data & ", код скидки - " & buffer(15)
                                        .SubItems.Add(Data)

                                    Case Else ' unknown codes get an empty details cell, which the double-click reads
                                        .SubItems.Add(Data)

                                End Select
                            End With
                        End With
                    Next
                Else
                    End
                End If
            End If ' проверка а потом сортировка
            ' An empty status returns the title to the product name and file path.
            SetStatus("")
        Catch ex As Exception
            ' Any error while loading shows only its message text and then ends the application.
            MsgBox(ex.Message)
            End
        End Try
    End Sub
    ' получение типа операции при сортировке основного LV
    Private Function GetOperationType(ByVal NumberOperation As Integer) As String
        ' The parameter is an Integer, so the text of field 3 is converted on the call. Unknown
        ' codes fall to Case Else, which returns the number as text; for example, code 99 shows as
        ' "99".
        Select Case NumberOperation
            Case Is = 62 : Return "Открытие смены"
            Case Is = 63 : Return "Закрытие смены (Z-отчёт)"
            Case Is = 50 : Return "Внесение наличных"
            Case Is = 51 : Return "Изъятие наличных"
            Case Is = 42 : Return "Открытие чека"
            Case Is = 11 : Return "Товарная позиция в чеке"
            Case Is = 1 : Return "Товарная позиция в чеке в суммирующем режиме"
            Case Is = 17 : Return "Скидка на позицию в чеке"
            Case Is = 37 : Return "Скидка на чек"
            Case Is = 41 : Return "Оплата в чеке"
            Case Is = 55 : Return "Закрытие чека"
            Case Else : Return NumberOperation
        End Select
    End Function
    Private Sub frmGeneral_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the list 40 pixels narrower and 80 pixels shorter than the form, so it follows the
        ' window as it is resized.
        LV.Width = Me.Width - 40
        LV.Height = Me.Height - 80
    End Sub


    Private Sub LV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LV.SelectedIndexChanged

    End Sub

    Private Sub LV_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles LV.MouseDoubleClick
        ' Errors while building the message are caught and ignored, so a failed double-click shows
        ' nothing.
        Try
            ' If no row has focus, FocusedItem is Nothing and nothing is shown.
            If LV.FocusedItem Is Nothing Then
            Else
                Dim bufMessage As String = ""
                ' Mid starting at position 2 drops the first character of the operation number;
                ' for example, "0123" is shown as "123".
                bufMessage = "Номер операции - " & Mid(LV.Items(LV.FocusedItem.Index).SubItems(0).Text, 2) & vbNewLine
                bufMessage = bufMessage & "Дата и время - " & LV.Items(LV.FocusedItem.Index).SubItems(1).Text & "  " & LV.Items(LV.FocusedItem.Index).SubItems(2).Text & vbNewLine
                bufMessage = bufMessage & "Тип операции - " & LV.Items(LV.FocusedItem.Index).SubItems(3).Text & vbNewLine & vbNewLine

                ' The details cell is cut at each comma and every piece goes on its own line,
                ' which matches the ", " separators that Load puts between parts. A comma inside a
                ' field value also splits that value, and pieces after the first keep their
                ' leading space.
                Dim BufPositions() As String = LV.Items(LV.FocusedItem.Index).SubItems(7).Text.Split(",")
                For i As Integer = 0 To BufPositions.Count - 1
                    bufMessage = bufMessage & BufPositions(i) & vbNewLine
                Next
                MsgBox(bufMessage)
            End If


        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetStatus(ByVal msg As String)
        ' A non-empty message is added after the file path with a separator. Load calls this once
        ' per record, and that per-record update is how progress is shown.
        If Not msg = "" Then
            Me.Text = Application.ProductName & " - " & FileReport & "  -  " & msg
        Else
            Me.Text = Application.ProductName & " - " & FileReport
        End If
    End Sub

    Private Sub ОткрытьToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ОткрытьToolStripMenuItem.Click
        ' Emptying the path is what makes Load show the file dialog again. LV.Clear removes the
        ' columns as well as the items, which is why Load re-adds the columns.
        FileReport = ""
        LV.Clear()
        ' Load is called directly with this form as the sender, so a cancelled dialog or any error
        ' there ends the application just as it does at startup.
        Call frmGeneral_Load(Me, e)
    End Sub

    Private Sub ПроверитьОбновленияToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ПроверитьОбновленияToolStripMenuItem.Click
        Process.Start("http://report-viewer-updates.example")
    End Sub
End Class
