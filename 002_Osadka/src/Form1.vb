''' <summary>
''' The main window disables itself when first shown and opens the license agreement as a form it
''' owns, and Command1 disables it again while the soil table sloi1 is open. On closing it sets
''' Text1(8) to "exit" before closing sloi1, and every WM_CLOSE (&amp;H10) enables it first.
''' </summary>
Public Class Form1

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Enabled = False
        LicenseAgreementForm.Show(Me)
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Me.Enabled = False
        sloi1.Show()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Text1(8).Text = "exit"
        sloi1.Close()
    End Sub

    'Mono drops WM_CLOSE for a disabled form, so Close() enables the main window first.
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H10 Then Me.Enabled = True
        MyBase.WndProc(m)
    End Sub
End Class
