<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text1(8) = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(12, 12)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(320, 23)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "Данные по просадочным свойствам грунтов"
        Me.Command1.UseVisualStyleBackColor = True
        '
        'Text1(8)
        '
        Me.Text1(8).Location = New System.Drawing.Point(12, 41)
        Me.Text1(8).Name = "Text1_8"
        Me.Text1(8).Size = New System.Drawing.Size(100, 20)
        Me.Text1(8).TabIndex = 1
        Me.Text1(8).Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 47)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Text1(8))
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Осадка"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Command1 As System.Windows.Forms.Button
    'Of the text boxes Text1(0..8), the hidden Text1(8) alone is used: "exit" there lets sloi1 close.
    Public Text1(8) As System.Windows.Forms.TextBox
End Class
