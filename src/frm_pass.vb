''' <summary>
''' On each edit, an exact match with the shared Passwords value locks the box, hides Panno, shows
''' Form1's admin panel and disables its menu item, narrows Form1 when Max_Post is below 4, then
''' closes; loading clears the box.
''' </summary>
Public Class frm_pass


    Private Sub txt_pass_TextChanged(sender As Object, e As EventArgs) Handles txt_pass.TextChanged
        If txt_pass.Text = Passwords Then
            txt_pass.Enabled = False
            Panno.Visible = False
            Form1.Pan_Admin.Visible = True
            Form1.АдминистрированиеToolStripMenuItem.Enabled = False
            If Max_Post < 4 Then
                Form1.Width = 490
                Form1.Panel1.Width = 476
                Form1.Panel3.Left = Form1.Panel1.Width - Form1.Panel3.Width - 6
            End If
            Me.Close()
        End If
    End Sub

    Private Sub frm_pass_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txt_pass.Text = ""
    End Sub
End Class
