''' <summary>
''' Shown by Form1.EndTask after a pop-up window was closed. Timer2 fades and hides it.
''' </summary>
Public Class Notify
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim Label1 As New System.Windows.Forms.Label
        Label1.Dock = DockStyle.Fill
        Label1.TextAlign = ContentAlignment.MiddleCenter
        Label1.Text = "A pop-up window was closed."
        Me.Controls.Add(Label1)
        Me.ClientSize = New System.Drawing.Size(220, 50)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Firefly"
    End Sub
End Class
