Imports Osadka
Imports Osadka.My

''' <summary>Osadka from its start: the main window, the agreement and the soil table.</summary>
Public Class OsadkaTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own empty registration
    ''' folder under the temp path.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    ''' <summary>Opens the main window as My.Application does, with its registration folder here.</summary>
    Private Function Start() As Form1
        ' Set before the window shows, because its Shown handler opens the agreement, which keeps
        ' its registration file in sdir_; the trailing "\" matches what Module1 builds.
        Module1.sdir_ = folder & "\"
        ' The default instance of the form; each Ui.Run scenario runs on a thread of its own, so
        ' every scenario gets a fresh window.
        Dim main As Form1 = MyProject.Forms.Form1
        main.Show()
        ' Shown arrives through the message loop, so without pumping the main window would still
        ' be enabled and the agreement not yet open.
        Ui.Pump()
        Return main
    End Function

    Private ReadOnly Property RegistrationFile As String
        Get
            ' The file is named after the processor ID that the agreement form reports, so every
            ' test on one machine uses the same name inside its own folder.
            Return Path.Combine(folder, MyProject.Forms.LicenseAgreementForm.GetProcessorID() & ".txt")
        End Get
    End Property

    ''' <summary>Accepts the agreement and opens the soil table from the main window.</summary>
    Private Function OpenTable() As sloi1
        Dim main As Form1 = Start()
        ' Accepting comes first because PerformClick does nothing on a button whose form is
        ' disabled, and the main window stays disabled until the agreement is accepted.
        MyProject.Forms.LicenseAgreementForm.Button1.PerformClick()
        main.Command1.PerformClick()
        Ui.Pump()
        Return MyProject.Forms.sloi1
    End Function

    Private Shared Function Cell(ByVal table As sloi1, ByVal row As Integer, ByVal col As Integer) As String
        ' The grid's Text reads only the current cell, so the current cell is moved there first
        ' and stays there afterwards.
        table.SettlementGrid.Row = row
        table.SettlementGrid.Col = col
        Return table.SettlementGrid.Text
    End Function

    ''' <summary>Double-clicks a cell and answers the dialogs; gives back their captions.</summary>
    Private Shared Function Edit(ByVal table As sloi1, ByVal row As Integer, ByVal col As Integer, ByVal ParamArray replies As String()) As List(Of String)
        table.SettlementGrid.Row = row
        table.SettlementGrid.Col = col
        ' The grid's DblClick handler opens the input dialog; OnDoubleClick is protected, so it is
        ' raised by reflection, and Answer types the reply into the dialog.
        Return Ui.Answer(Sub() Ui.Raise(table.SettlementGrid, "OnDoubleClick"), replies)
    End Function

    Private Shared Sub SetRows(ByVal table As sloi1, ByVal count As String, ByVal ParamArray replies As String())
        table.Text1.Text = count
        ' The replies answer any box that Command10 opens, such as the one for a count out of
        ' range.
        Ui.Answer(Sub() table.Command10.PerformClick(), replies)
    End Sub

    <Fact>
    Public Sub AcceptWritesTheRegistrationFileAndEnablesTheMainWindow()
        Ui.Run(Sub()
                   Dim main As Form1 = Start()
                   Dim agreement As LicenseAgreementForm = MyProject.Forms.LicenseAgreementForm
                   Assert.False(main.Enabled)
                   Assert.True(agreement.Visible)
                   Assert.NotEqual("", agreement.TextBox1.Text)
                   agreement.Button1.PerformClick()
                   Assert.True(main.Enabled)
                   Assert.True(agreement.IsDisposed)
                   ' Accepting writes the file at once: the code from TextBox1, the acceptance
                   ' note and the registration-code label.
                   Dim text As String = File.ReadAllText(RegistrationFile)
                   Assert.Contains(agreement.TextBox1.Text, text)
                   Assert.Contains("Соглашение принято", text)
                   Assert.Contains(" - [Код регистрации]", text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AValidRegistrationIsKeptAndABrokenOneWrittenAnew()
        Dim accept As Action = Sub()
                                   Start()
                                   MyProject.Forms.LicenseAgreementForm.Button1.PerformClick()
                               End Sub
        ' Each run is a new thread with new default forms, much like starting the program again
        ' over the same folder.
        Ui.Run(accept)
        Dim written As String = File.ReadAllText(RegistrationFile)
        ' More than a second passes between the runs, so a file written anew would not match the
        ' first; the equality below thus shows that a valid file is left alone.
        Threading.Thread.Sleep(1100)
        Ui.Run(accept)
        Assert.Equal(written, File.ReadAllText(RegistrationFile))
        ' Inserting "1" before the first " - [" breaks the file, so the program has to write it
        ' again, and because time has passed the new text differs from both earlier ones.
        Dim broken As String = written.Replace(" - [", "1 - [")
        File.WriteAllText(RegistrationFile, broken)
        Ui.Run(accept)
        Dim rewritten As String = File.ReadAllText(RegistrationFile)
        Assert.NotEqual(broken, rewritten)
        Assert.NotEqual(written, rewritten)
    End Sub

    <Fact>
    Public Sub DeclineSaysTheAgreementIsNeededDeletesTheFileAndClosesTheProgram()
        Ui.Run(Sub()
                   Dim main As Form1 = Start()
                   ' A file that exists, here an empty one, lets the test see that declining
                   ' deletes it.
                   File.WriteAllText(RegistrationFile, "")
                   Dim agreement As LicenseAgreementForm = MyProject.Forms.LicenseAgreementForm
                   ' Declining shows one box captioned "Соглашение"; after OK the file is gone and
                   ' both windows are disposed, so the whole program ends.
                   Assert.Equal({"Соглашение"}, Ui.Answer(Sub() agreement.Button2.PerformClick(), "OK"))
                   Assert.False(File.Exists(RegistrationFile))
                   Assert.True(main.IsDisposed)
                   Assert.True(agreement.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheSoilTableOpensFromTheMainWindowTakesARowAndClosesBackToIt()
        Ui.Run(Sub()
                   Dim table As sloi1 = OpenTable()
                   Dim main As Form1 = MyProject.Forms.Form1
                   Assert.True(table.Visible)
                   Assert.False(main.Enabled)
                   Assert.Equal("Значения глубины по возрастанию !", table.Label2.Text)
                   ' Pairs each value with its column, 1 to 5, in row 1: depth "1,5" with a comma,
                   ' then 100, 0.02, 0.03 and 0.04.
                   For Each entry In {"1,5", "100", "0.02", "0.03", "0.04"}.Select(Function(value, i) New With {value, .col = i + 1})
                       Edit(table, 1, entry.col, entry.value)
                   Next
                   ' Values come back with a point and at least one decimal, so "1,5" reads 1.5
                   ' and "100" reads 100.0.
                   Assert.Equal({"1.5", "100.0", "0.02", "0.03", "0.04"}, Enumerable.Range(1, 5).Select(Function(c) Cell(table, 1, c)))
                   ' Text2 shows 1 once the row breaks no rule; Label2 is then hidden.
                   Assert.Equal("1", table.Text2.Text)
                   Assert.False(table.Label2.Visible)
                   ' Closing the table only hides it and enables the main window again, so the
                   ' table can be opened once more.
                   table.Close()
                   Assert.False(table.Visible)
                   Assert.False(table.IsDisposed)
                   Assert.True(main.Enabled)
                   ' Closing the main window closes the table for good, through Form1's
                   ' FormClosing, which first sets Text1(8) to "exit".
                   main.Close()
                   Assert.True(table.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheRowCountIsFromOneToAThousand()
        Ui.Run(Sub()
                   Dim table As sloi1 = OpenTable()
                   SetRows(table, "3")
                   Assert.Equal(4, table.SettlementGrid.Rows)
                   ' Column 0 numbers the rows with a leading space, and the header row makes the
                   ' count four.
                   Assert.Equal({" 1", " 2", " 3"}, Enumerable.Range(1, 3).Select(Function(r) Cell(table, r, 0)))
                   ' 0 and 1001 are each refused with one box answered OK, and the table keeps its
                   ' three data rows.
                   SetRows(table, "0", "OK")
                   SetRows(table, "1001", "OK")
                   Assert.Equal(4, table.SettlementGrid.Rows)
               End Sub)
    End Sub

    <Fact>
    Public Sub InsertAndDeleteAskFirstAndRenumberTheRows()
        Ui.Run(Sub()
                   Dim table As sloi1 = OpenTable()
                   SetRows(table, "3")
                   For r As Integer = 1 To 3
                       Edit(table, r, 1, CStr(r))
                   Next
                   table.SettlementGrid.Row = 2
                   ' Image10 inserts a row above the current one after a Yes/No box captioned
                   ' "Таблица"; No leaves the rows as they were.
                   Assert.Equal({"Таблица"}, Ui.Answer(Sub() Ui.Click(table.Image10), "No"))
                   Assert.Equal(4, table.SettlementGrid.Rows)
                   table.SettlementGrid.Row = 2
                   Ui.Answer(Sub() Ui.Click(table.Image10), "Yes")
                   ' With Yes an empty row goes in at row 2, so 1, 2, 3 become 1, empty, 2, 3, and
                   ' the row numbers and the count in Text1 follow.
                   Assert.Equal({"1.0", "", "2.0", "3.0"}, Enumerable.Range(1, 4).Select(Function(r) Cell(table, r, 1)))
                   Assert.Equal({" 1", " 2", " 3", " 4"}, Enumerable.Range(1, 4).Select(Function(r) Cell(table, r, 0)))
                   Assert.Equal(" 4", table.Text1.Text)
                   table.SettlementGrid.Row = 4
                   ' On the last row the insert asks nothing and the table grows to five rows.
                   Assert.Empty(Ui.Answer(Sub() Ui.Click(table.Image10)))
                   Assert.Equal(5, table.SettlementGrid.Rows)

                   table.SettlementGrid.Row = 2
                   ' Label8 deletes the current row after a box captioned "Удаление строки";
                   ' removing the empty row 2 gives back 1, 2, 3.
                   Assert.Equal({"Удаление строки"}, Ui.Answer(Sub() Ui.Click(table.Label8), "Yes"))
                   Assert.Equal({"1.0", "2.0", "3.0"}, Enumerable.Range(1, 3).Select(Function(r) Cell(table, r, 1)))
                   Assert.Equal(" 3", table.Text1.Text)
                   Assert.Equal(4, table.SettlementGrid.Rows)
                   SetRows(table, "1")
                   ' With a single data row Label8 asks nothing and the row stays.
                   Assert.Empty(Ui.Answer(Sub() Ui.Click(table.Label8)))
                   Assert.Equal(2, table.SettlementGrid.Rows)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEditedValueIsReadWithAPointOrACommaAndZeroOrNegativeIsRefused()
        Ui.Run(Sub()
                   Dim table As sloi1 = OpenTable()
                   ' A comma is read as a decimal point and the value is rounded to four decimals,
                   ' so 12,34567 becomes 12.3457.
                   Edit(table, 1, 1, "12,34567")
                   Assert.Equal("12.3457", Cell(table, 1, 1))
                   ' -3 in column 1 and 0 in column 3 are dropped with no dialog, so those cells
                   ' keep 12.3457 and empty.
                   Edit(table, 1, 1, "-3")
                   Edit(table, 1, 3, "0")
                   Assert.Equal("12.3457", Cell(table, 1, 1))
                   Assert.Equal("", Cell(table, 1, 3))
                   ' Column 2 takes 0 and shows it as "-".
                   Edit(table, 1, 2, "0")
                   Assert.Equal("-", Cell(table, 1, 2))
                   ' A negative value there brings a second box with the input dialog's caption,
                   ' answered OK, and the cell keeps "-"; an empty reply later also leaves the
                   ' cell as it was.
                   Assert.Equal({"Просадка", "Просадка"}, Edit(table, 1, 2, "-5", "OK"))
                   Assert.Equal("-", Cell(table, 1, 2))
                   Edit(table, 1, 2, "5")
                   Edit(table, 1, 2, "")
                   Assert.Equal("5.0", Cell(table, 1, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheFirstBrokenRuleTurnsItsCellRedAndIsNamed()
        Ui.Run(Sub()
                   Dim table As sloi1 = OpenTable()
                   ' Row 1 is filled column by column and each step names the first broken rule
                   ' and its red cell: with Psl 5 below 10, Esl(10) 0.005 is under 0.01; Esl(20)
                   ' 0.01 under Esl(10) 0.02 breaks the order, as does Esl(30) 0.02 under Esl(20)
                   ' 0.03; otherwise the empty next cell is the red one.
                   Dim steps = {New With {.col = 1, .value = "1", .rule = "Некорректное значение Рsl !", .red = 2},
                                New With {.col = 2, .value = "5", .rule = "Некорректное значение Esl !", .red = 3},
                                New With {.col = 3, .value = "0.005", .rule = "При Psl<10 Esl(10) должно быть >=0.01 !", .red = 3},
                                New With {.col = 3, .value = "0.02", .rule = "Некорректное значение Esl !", .red = 4},
                                New With {.col = 4, .value = "0.01", .rule = "Не выполняется Esl(10) <= Esl(20) !", .red = 4},
                                New With {.col = 4, .value = "0.03", .rule = "Некорректное значение Esl !", .red = 5},
                                New With {.col = 5, .value = "0.02", .rule = "Не выполняется Esl(20) <= Esl(30) !", .red = 5}}
                   For Each s In steps
                       Edit(table, 1, s.col, s.value)
                       Assert.True(table.Label2.Visible)
                       Assert.Equal(s.rule, table.Label2.Text)
                       ' Text2 stays 0 while any rule is broken.
                       Assert.Equal("0", table.Text2.Text)
                       table.SettlementGrid.Row = 1
                       table.SettlementGrid.Col = s.red
                       Assert.Equal(Drawing.Color.Red, table.SettlementGrid.CellBackColor)
                   Next
                   ' Esl(30) 0.04 completes 0.02 ≤ 0.03 ≤ 0.04, so the row passes every rule.
                   Edit(table, 1, 5, "0.04")
                   Assert.False(table.Label2.Visible)
                   Assert.Equal("1", table.Text2.Text)
                   ' A second, empty row breaks the depth order at once.
                   SetRows(table, "2")
                   Assert.Equal("Значения глубины по возрастанию !", table.Label2.Text)
                   ' Depth 0.5 below row 1's depth of 1 still breaks the ascending order.
                   Edit(table, 2, 1, "0.5")
                   Assert.Equal("Значения глубины по возрастанию !", table.Label2.Text)
                   ' Row is still 2 from the Edit just before, so only the column needs setting.
                   table.SettlementGrid.Col = 1
                   Assert.Equal(Drawing.Color.Red, table.SettlementGrid.CellBackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheHelpMenuAndTheHelpButtonShowTheirMessages()
        Ui.Run(Sub()
                   Dim table As sloi1 = OpenTable()
                   ' The menu item and the Command1 button each show one box captioned "Справка".
                   Assert.Equal({"Справка"}, Ui.Answer(Sub() table.HelpMenuItem.PerformClick(), "OK"))
                   Assert.Equal({"Справка"}, Ui.Answer(Sub() table.Command1.PerformClick(), "OK"))
               End Sub)
    End Sub
End Class
