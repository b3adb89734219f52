' A table editor for the soil subsidence calculation. Each data row holds a depth in column 1, an
' initial subsidence pressure Psl in column 2 and three Esl values in columns 3 to 5, and column 0
' shows the row number. Setting the row count, inserting, deleting, double-click editing and the
' first activation all end by calling checking. checking revalidates the whole table, colours the
' first bad cell red, shows the reason in Label2 and writes the result flag "0" or "1" into Text2.
' Closing usually only hides the form and hands focus back to Form1.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class sloi1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set once the first activation has validated the table, and cleared again in FormClosing so
    ''' that the next showing validates again.
    ''' </summary>
    Dim b_l As Boolean = False
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        MsgBox("При включенное настройке при расчете осадки ростверка как условного фундамента автоматически" & " " & "запускается расчет значения отрицательной силы трения. Полученное значение hsl учитывается при расчете" & " " & "размеров условного фундамента.", MsgBoxStyle.Information, "Справка")

    End Sub

    ''' <summary>
    ''' Resizes the table to the count typed in Text1, which must be 1 to 1000, and renumbers column
    ''' 0. Example: "5" gives 6 grid rows, header plus rows 1 to 5.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Dim row As Short
        If Val(Text1.Text) < 1 Then
            MsgBox("Число строк в таблице >= 1 !", MsgBoxStyle.Critical, "Таблица")
            Exit Sub
        End If

        If Val(Text1.Text) > 1000 Then
            MsgBox("Слишком много строк !", MsgBoxStyle.Critical, "Таблица")
            Exit Sub
        End If

        SettlementGrid.Rows = Val(Text1.Text) + 1

        SettlementGrid.Col = 0
        For row = 1 To SettlementGrid.Rows - 1
            SettlementGrid.Row = row
            SettlementGrid.Text = Str(row)
        Next

        checking()

    End Sub

    Sub HelpMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpMenuItem.Click

        MsgBox("В программе вычисляется просадка грунта при его равномерном замачивании. При рачете грунта 2-го типа по просадочности просадка от собственного веса грунта ниже уровня WL при отключенной настройке не учитывается.", MsgBoxStyle.Information, "Справка")

    End Sub


    Private Sub sloi1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        'b_l - флаг для того, чтобы таблица не зацикливалась при активации формы.
        'если не ставить этот флаг, то при запуске таблицы происходят многократные активации FORM1
        If b_l = True Then Exit Sub

        checking()
        b_l = True
    End Sub

    ''' <summary>
    ''' Inserts a row at the current row after confirmation, pushing it and the rows below it down.
    ''' Nothing happens when there is only one data row or the last row is selected.
    ''' </summary>
    Private Sub Image10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image10.Click
        Dim currentRow As Short
        Dim row As Short
        Dim col As Short
        Dim cellText As String
        Dim answer As Short
        If SettlementGrid.Rows = 2 Or SettlementGrid.Row = SettlementGrid.Rows - 1 Then Exit Sub
        SettlementGrid.Col = 0
        ' Row 0 is the header, so 1000 data rows fill 1001 grid rows.
        If SettlementGrid.Rows > 1000 Then
            MsgBox("Не более 1000 строк !", MsgBoxStyle.Exclamation, "Таблица")
            Exit Sub
        End If
        answer = MsgBox("Вставить строку ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Таблица")
        If answer = MsgBoxResult.No Then Exit Sub
        currentRow = SettlementGrid.Row
        SettlementGrid.Rows = SettlementGrid.Rows + 1
        ' Copies from the bottom upward so that no row is overwritten before it has been copied.
        ' Example: Rows 4 and current row 2 gives Rows 5, then row 3 goes to 4 and row 2 goes to
        ' 3.
        For row = SettlementGrid.Rows - 1 To currentRow + 1 Step -1
            For col = 0 To 5
                SettlementGrid.Col = col
                SettlementGrid.Row = row - 1
                cellText = SettlementGrid.Text
                SettlementGrid.Row = row
                SettlementGrid.Text = cellText
                If col = 0 Then
                    SettlementGrid.Text = Str(SettlementGrid.Row)
                End If
            Next col
        Next row

        ' The new row keeps a copy of the shifted row's Psl and Esl values and loses only its
        ' depth. checking then marks that empty depth red until it is filled in.
        SettlementGrid.Row = currentRow
        SettlementGrid.Col = 1
        SettlementGrid.Text = ""

        checking()

        Text1.Text = Str(SettlementGrid.Rows - 1)
    End Sub

    ''' <summary>
    ''' Deletes the current row after confirmation by pulling columns 1 to 5 of every lower row up
    ''' by one, then dropping the last row. At least one data row always remains.
    ''' </summary>
    Private Sub Label8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label8.Click
        Dim row As Short
        Dim col As Short
        Dim answer As Short
        Dim cellText As String
        If SettlementGrid.Rows = 2 Or SettlementGrid.Rows = 1 Then Exit Sub
        SettlementGrid.Col = 0

        answer = MsgBox("Удалить строку " & Str(SettlementGrid.Row) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Удаление строки")
        If answer = MsgBoxResult.No Then Exit Sub


        ' Example: Rows 5 and deleting row 2 copies row 3 to row 2 and row 4 to row 3, then Rows
        ' becomes 4.
        For row = SettlementGrid.Row To SettlementGrid.Rows - 2
            For col = 1 To 5
                SettlementGrid.Col = col
                SettlementGrid.Row = row + 1
                cellText = SettlementGrid.Text
                SettlementGrid.Row = row
                SettlementGrid.Text = cellText
            Next col
        Next row

        SettlementGrid.Rows = SettlementGrid.Rows - 1
        SettlementGrid.Col = 0
        ' Shifting leaves numbering gaps, so every row is renumbered after the count shrinks.
        For row = 1 To SettlementGrid.Rows - 1
            SettlementGrid.Row = row
            SettlementGrid.Text = Str(row)
        Next

        Text1.Text = Str(SettlementGrid.Rows - 1)

        checking()


    End Sub

    ''' <summary>
    ''' Edits the current cell through an InputBox. Commas become dots before Val, because Val stops
    ''' at a comma: "1,5" would read as 1, but after the change it becomes 1.5 and is stored as
    ''' "1.5".
    ''' </summary>
    Private Sub SettlementGrid_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SettlementGrid.DblClick
        Dim i As Short
        Dim k As Short
        Dim zap As String
        Dim zap1 As String

        If SettlementGrid.Col <> 2 Then
            zap = InputBox("Задайте новое значение", "Просадка", SettlementGrid.Text)
        Else
            zap = InputBox("Задайте новое значение начального просадочного давления.", "Просадка", SettlementGrid.Text)
        End If
        ' Cancel gives an empty string, which leaves the cell as it is.
        If zap = "" Then Exit Sub

        ' Only the first comma is replaced, so with "1,2,3" Val stops at the remaining comma.
        k = InStr(1, zap, ",", CompareMethod.Text)
        If k > 0 Then
            zap = Microsoft.VisualBasic.Left(zap, k - 1) & "." & Microsoft.VisualBasic.Right(zap, Len(zap) - k)
        End If

        zap = VB6.Format(Val(zap), "0.0###") 'отформатируем
        ' The format result may carry a comma decimal separator, so it is converted back to a dot.
        k = InStr(1, zap, ",", CompareMethod.Text)
        If k > 0 Then
            zap = Microsoft.VisualBasic.Left(zap, k - 1) & "." & Microsoft.VisualBasic.Right(zap, Len(zap) - k)
        End If

        ' A zero or negative depth or Esl is dropped silently. Psl goes on to the character check,
        ' where a negative value is rejected with a message.
        If Val(zap) <= 0 And SettlementGrid.Col <> 2 Then Exit Sub

        For i = 1 To Len(zap)
            zap1 = Mid(zap, i, 1)
            ' Only digits and separators are allowed outside the depth column, which rejects the
            ' minus sign of a formatted negative Psl.
            If SettlementGrid.Col <> 1 And Asc(zap1) <> Asc(",") And Asc(zap1) <> Asc(".") And Asc(zap1) <> Asc("0") And Asc(zap1) <> Asc("1") And Asc(zap1) <> Asc("2") And Asc(zap1) <> Asc("3") And Asc(zap1) <> Asc("4") And Asc(zap1) <> Asc("5") And Asc(zap1) <> Asc("6") And Asc(zap1) <> Asc("7") And Asc(zap1) <> Asc("8") And Asc(zap1) <> Asc("9") Then
                MsgBox("Задано некорректное значение !", MsgBoxStyle.Critical, "Просадка")
                Exit Sub
            End If
        Next i
        SettlementGrid.Text = zap
        ' A zero Psl is stored as "-", which checking accepts.
        If SettlementGrid.Col = 2 And Val(zap) = 0 Then
            SettlementGrid.Text = "-"
        End If
        checking()
    End Sub
    ''' <summary>
    ''' Scans rows from top to bottom and returns at the first failure, leaving Text2 at "0". Text2
    ''' becomes "1" only if every row passes. The scan moves the grid's current Row and Col as it
    ''' reads each cell.
    ''' </summary>
    Private Sub checking()
        Dim row As Short
        Dim col As Short
        Dim Esl As Single
        Dim Esl2 As Single
        Dim Esl3 As Single
        Dim previousDepth As Single
        Dim Ps As Single
        Text2.Text = "0"
        previousDepth = 0
        Ps = 0
        For row = 1 To SettlementGrid.Rows - 1
            SettlementGrid.Row = row

            SettlementGrid.Col = 1
            ' previousDepth starts at 0, so the first depth must be above 0 and each depth strictly
            ' greater than the one above it.
            If Val(SettlementGrid.Text) <= previousDepth Then
                Label2.Visible = True
                Label2.Text = "Значения глубины по возрастанию !"
                SettlementGrid.CellBackColor = System.Drawing.Color.Red
                Exit Sub
            End If
            SettlementGrid.CellBackColor = System.Drawing.Color.White
            previousDepth = Val(SettlementGrid.Text)

            SettlementGrid.Col = 2
            ' A zero Psl, shown as "-", is accepted.
            If Val(SettlementGrid.Text) <= 0 And SettlementGrid.Text <> "-" Then
                Label2.Visible = True
                Label2.Text = "Некорректное значение Рsl !"
                SettlementGrid.CellBackColor = System.Drawing.Color.Red
                Exit Sub
            End If
            ' A "-" cell gives Ps = 0, so all three Esl values must then be at least 0.01.
            Ps = Val(SettlementGrid.Text)
            SettlementGrid.CellBackColor = System.Drawing.Color.White

            ' Esl, Esl2 and Esl3 keep the values of the current row for the ordering checks below.
            For col = 3 To 5
                SettlementGrid.Col = col
                If col = 3 Then Esl = Val(SettlementGrid.Text)
                If col = 4 Then Esl2 = Val(SettlementGrid.Text)
                If col = 5 Then Esl3 = Val(SettlementGrid.Text)

                ' Every Esl must lie strictly between 0 and 1.
                If Val(SettlementGrid.Text) <= 0 Or Val(SettlementGrid.Text) >= 1 Then
                    Label2.Visible = True
                    Label2.Text = "Некорректное значение Esl !"
                    SettlementGrid.CellBackColor = System.Drawing.Color.Red
                    Exit Sub
                End If
                SettlementGrid.CellBackColor = System.Drawing.Color.White

                ' The minimum of 0.01 applies only to columns whose load level is above Psl.
                ' Example: with Psl 15, column 3 is exempt, while columns 4 and 5 must be at least
                ' 0.01.
                If col = 3 And Ps < 10 And Val(SettlementGrid.Text) < 0.01 Then
                    Label2.Text = "При Psl<10 Esl(10) должно быть >=0.01 !"
                    Label2.Visible = True
                    SettlementGrid.CellBackColor = System.Drawing.Color.Red
                    Exit Sub
                End If

                If col = 4 And Ps < 20 And Val(SettlementGrid.Text) < 0.01 Then
                    Label2.Text = "При Psl<20 Esl(20) должно быть >=0.01 !"
                    Label2.Visible = True
                    SettlementGrid.CellBackColor = System.Drawing.Color.Red
                    Exit Sub
                End If

                If col = 5 And Ps < 30 And Val(SettlementGrid.Text) < 0.01 Then
                    Label2.Text = "При Psl<30 Esl(30) должно быть >=0.01 !"
                    Label2.Visible = True
                    SettlementGrid.CellBackColor = System.Drawing.Color.Red
                    Exit Sub
                End If

                ' Esl was read at col = 3 of the same row, so this compares within one row:
                ' Esl(10) ≤ Esl(20) ≤ Esl(30).
                If Esl2 < Esl And col = 4 Then
                    Label2.Text = "Не выполняется Esl(10) <= Esl(20) !"
                    Label2.Visible = True
                    SettlementGrid.CellBackColor = System.Drawing.Color.Red
                    Exit Sub
                End If

                If Esl3 < Esl2 And col = 5 Then
                    Label2.Text = "Не выполняется Esl(20) <= Esl(30) !"
                    Label2.Visible = True
                    SettlementGrid.CellBackColor = System.Drawing.Color.Red
                    Exit Sub
                End If

            Next
        Next
        ' Every row passed, so the error label is hidden and the flag is set.
        Label2.Visible = False
        Text2.Text = "1"

    End Sub

    ''' <summary>
    ''' Hides the form and normally cancels the close, so the same instance survives to be shown
    ''' again. It also re-enables Form1, which was disabled while this form was open.
    ''' </summary>
    Private Sub sloi1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Visible = False

        ' The form is really closed only when Form1.Text1(8) holds "exit".
        If Form1.Text1(8).Text <> "exit" Then
            e.Cancel = True
        End If

        Form1.Enabled = True
        Form1.Focus()

        b_l = False 'чтобы таблица не зацикливалась при активации формы. Если не ставить этот флаг, то при запуске таблицы происходят многократные активации FORM1


    End Sub

    Private Sub sloi1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub SettlementGrid_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettlementGrid.Enter

    End Sub
End Class
