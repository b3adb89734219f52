''' <summary>
''' Shows an agreement and records its acceptance in a text file named after the processor ID,
''' inside the folder held in sdir_. Accepting reads that file and recomputes a checksum of its
''' first line, using a key built from the processor ID, a fixed tag and the folder path. The file
''' is rewritten with the agreement text, a timestamp and a new checksum only when the stored value
''' differs. Declining deletes the file and closes Form1 and this form.
''' </summary>
Public Class LicenseAgreementForm

   
        Public Function GetProcessorID() As String
            Dim MyTempString As String
            Dim process_id As System.Management.ManagementObject
            Dim xQuery As New System.Management.SelectQuery("Win32_processor")
            Dim xSearch As New System.Management.ManagementObjectSearcher(xQuery)

            MyTempString = String.Empty
            ' If several processors are reported, the last one's ID is kept.
            For Each process_id In xSearch.Get()
                MyTempString = (process_id("processorId").ToString())
            Next
            MyTempString = Trim(MyTempString)
            GetProcessorID = MyTempString
        End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        Dim корпус As String = GetProcessorID()

        MsgBox("Для работы с программой необходимо принять соглашение.", MsgBoxStyle.Information, "Соглашение")
        On Error GoTo ex
      
        ' A missing file raises an error that Resume Next skips, so both forms still close.
        Kill(sdir_ & корпус & ".txt")
        Form1.Close()

        Me.Close()

        Exit Sub

ex:

        Resume Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim code As Integer

        Dim корпус As String = GetProcessorID()

        Dim files As Integer
        Dim ir As Integer

        Dim n As String = корпус & "OS_4.9.9" & sdir_
        Dim result As String = ""
        Dim str As String = ""
        On Error GoTo subex0
        ' FileLen only tests whether the file exists; a missing file jumps to subex0, which
        ' resumes at subex to create it.
        files = FileLen(sdir_ & корпус & ".txt")
        On Error GoTo subex5
        FileOpen(1, sdir_ & корпус & ".txt", OpenMode.Input)

        Input(1, result)
        Input(1, str)
        ir = 1
        ' Each pass adds the code of the text's first character and of the key character at ir,
        ' which wraps back to 1 past the key's end: a 3-character text with a 2-character key uses
        ' key positions 1, 2, 1.
        For files = 1 To Len(result)
            If ir > Len(n) Then
                ir = 1
            End If

            code = code + Asc(Mid(result, 1, 1)) + Asc(Mid(n, ir, 1))

            ir = ir + 1
        Next files

        FileClose(1)

        ' The second line starts with the number written before " - ", so Val reads just that
        ' number.
        If code <> Val(str) Then
subex:
            On Error GoTo subex3
            FileOpen(1, sdir_ & корпус & ".txt", OpenMode.Output)
            On Error GoTo subex4
            result = TextBox1.Text & vbCrLf & vbCrLf & "Соглашение принято " & Now().ToString
            WriteLine(1, result)
            code = 0
            ir = 1
            For files = 1 To Len(result)

                If ir > Len(n) Then
                    ir = 1
                End If

                code = code + Asc(Mid(result, 1, 1)) + Asc(Mid(n, ir, 1))
                ir = ir + 1
            Next files

            WriteLine(1, Format(code, "0") & " - " & "[Код регистрации]")

subex2:
            FileClose(1)
        End If

subex1:
        On Error GoTo 0

        Form1.Enabled = True

        Me.Close()

        Exit Sub

subex0:
        Resume subex

subex3:
        MsgBox("Ошибка регистрации файла.", MsgBoxStyle.Critical, "Соглашение")
        Form1.Close()
        GoTo subex1

subex4:
        MsgBox("Ошибка записи файла.", MsgBoxStyle.Critical, "Соглашение")
        Form1.Close()
        GoTo subex2

subex5:
        FileClose(1)
        GoTo subex

    End Sub

    Private Sub LicenseAgreementForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
End Class
