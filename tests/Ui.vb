Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs a scenario on a thread of its own, as the program's UI thread (each thread gets its own
''' default instances of the forms), and answers the dialogs that a handler opens as a user would.
''' </summary>
Friend Module Ui

    Public Sub Run(ByVal scenario As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Thread(Sub()
                                     Try
                                         scenario()
                                     Catch ex As Exception
                                         failure = ex
                                     Finally
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                             f.Dispose()
                                         Next
                                     End Try
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        If Not thread.Join(120000) Then Throw New TimeoutException("the scenario hangs, maybe on a dialog that was not answered")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Lets the form events that wait for the message loop run.</summary>
    Public Sub Pump()
        For i As Integer = 1 To 30
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>
    ''' Does the action and answers the modal dialogs that it opens, in order: a dialog with a text
    ''' box gets the reply typed and "OK", any other the button that the reply names. Gives back
    ''' the captions of the dialogs.
    ''' </summary>
    Public Function Answer(ByVal action As Action, ByVal ParamArray replies As String()) As List(Of String)
        Dim captions As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                   If dialog Is Nothing OrElse captions.Count >= replies.Length Then Exit Sub
                                   Dim reply As String = replies(captions.Count)
                                   captions.Add(dialog.Text)
                                   Dim box As TextBox = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                                   If box IsNot Nothing Then
                                       box.Text = reply
                                       reply = "OK"
                                   End If
                                   dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = reply).PerformClick()
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return captions
    End Function

    ''' <summary>A click on a control that has no PerformClick (a label, a picture, the grid).</summary>
    Public Sub Click(ByVal control As Control)
        Raise(control, "OnClick")
    End Sub

    Public Sub Raise(ByVal control As Control, ByVal handler As String)
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub
End Module
