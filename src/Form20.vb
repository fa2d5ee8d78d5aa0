Public Class Form20

    ' Il tastierino non prende il fuoco dalla casella del codice.
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub Form20_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        ' Accanto alla casella del codice.
        Me.Location = Form1.Panel1.PointToScreen(New Point(Form1.Panel1.Width + 10, 0))
    End Sub

    Private Sub Tasto_Click(sender As System.Object, e As System.EventArgs) Handles Button0.Click, Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click
        Form1.TextBox1.Text &= CType(sender, Button).Text
        Form1.TextBox1.Focus()
    End Sub

    Private Sub ButtonC_Click(sender As System.Object, e As System.EventArgs) Handles ButtonC.Click
        Form1.TextBox1.Text = ""
        Form1.TextBox1.Focus()
    End Sub

    Private Sub Form20_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
End Class
