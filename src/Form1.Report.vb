' Builds a daily HTML report from each post's list box, writes it to disk and uploads it over FTP,
' and also handles password changes kept in the registry. New_Html resets html_file and grows it
' through Adds_html in a fixed order: a header table, one table per non-empty LB_HTML list, then a
' back link. It saves the result and then uploads it. PasswordEncrypting and PasswordDecrypt are
' built with the same key, so a value stored by one is read back by the other. Button7_Click uses
' that pair so Passwords ends up holding the plain password.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "ФОРМИРОВАНИЕ НАЗВАНИЯ SERVER"
    Sub New_Html()
        ' Clearing first matters because every Adds_html call below appends to this shared field,
        ' so a second run would otherwise repeat the whole page.
        html_file = ""
        Adds_html("<html><head><meta http-equiv=Content-Type content= text/html; charset=Windows-1251 /><title>WEB Сервер БСР-5 </title>")
        Adds_html("<link rel='shortcut icon' href='http://" & s_server & "/_w/favicon.ico' type='; Image / X - Icon; '>")
        ' The page asks the browser to reload every 15 seconds.
        Adds_html("<meta http-equiv=refresh content=15></head><body>")
        Adds_html("<img alt='' height=120 src='http://" & s_server & "/_w/w_logos.png'>")
        Adds_html("<br/><table border='0' cellpadding='0' cellspacing='0' style='width: 550px; height: 50px'><tbody>")
        Adds_html("<tr><td style='text-align: center;'><font face='Tahoma, Geneva, sans-serif'><b>ОТЧЁТ ДНЕВНОЙ</b></font></td></tr>")

        Adds_html("<tr><td style='text-align: center;'><font face='Tahoma, Geneva, sans-serif'>Дата " & DateTime.Now & "</font></td></tr>")
        Adds_html("<tr><td style='text-align: center;'><font face='Tahoma, Geneva, sans-serif'>Бесплатное установленное время: <b>" & Lbl_free.Text & "</b> сек.</font></td></tr>")
        Adds_html("<tr><td style='text-align: center;'><font face='Tahoma, Geneva, sans-serif'>Установленный тариф за 1 сек.: <b>" & Lbl_tarif.Text & "</b> руб.</font></td></tr>")
        Adds_html("</tbody></table><br/>")
        Dim SaveFileName As String
        ' Posts are numbered from 1 to Max_Post, and posts whose list is empty get no table.
        For FF = 1 To Max_Post
            If LB_HTML(FF).Items.Count <> 0 Then
                Adds_html("<table border='1' cellpadding='0' cellspacing='0' style='width: 550px; height: 50px'>")
                Adds_html("<tbody><tr>")
                Adds_html("<td colspan='6' style='text-align: center;'><font face='Tahoma, Geneva, sans-serif'><b>" & FF & " ПОСТ</b></font></td></tr>")
                Export_start2()
                For F = 0 To LB_HTML(FF).Items.Count - 1
                    ' Selecting the item makes LB_HTML(FF).Text return that row. Each row needs at
                    ' least four space-separated parts, and the first two must contain ":", or the
                    ' Split indexing throws.
                    LB_HTML(FF).SelectedIndex = F
                    Temp_dn1 = Split(LB_HTML(FF).Text, " ")(0)
                    Temp_dn2 = Split(LB_HTML(FF).Text, " ")(1)
                    Temp_dn3 = Split(LB_HTML(FF).Text, " ")(2)
                    Temp_dn4 = Split(LB_HTML(FF).Text, " ")(3)
                    Rss1 = Split(Temp_dn1, ":")(0)
                    Rss2 = Split(Temp_dn1, ":")(1)

                    Rss3 = Split(Temp_dn2, ":")(0)
                    Rss4 = Split(Temp_dn2, ":")(1)

                    ' This adds the second part's first field to the minutes and carries into the
                    ' hour, wrapping past midnight. For example, 23:50 with 15:30 gives 65, so the
                    ' minutes become 5 and the hour becomes 0, which yields "00:05:30".
                    If Rss2 + Rss3 >= 60 Then
                        Rss5 = Rss2 + Rss3 - 60
                        Rss1 = (Rss1 + 1) Mod 24
                    Else
                        Rss5 = Rss2 + Rss3
                    End If
                    ' The second part's second field becomes the seconds, and all three fields are
                    ' zero-padded to two digits.
                    Temp_dn5 = Format(Rss1, "00") & ":" & Format(Rss5, "00") & ":" & Format(Rss4, "00")
                    ' All Temp_dn fields for this row are set before this call.
                    Export_resume()
                Next
                Adds_html("</tbody></table><br/>")
            End If
        Next

        Adds_html("<p><font size='1'><font face='Verdana'><font color='#FF0000'><a href='http://" & s_server & "/wash/" & Txt_serial.Text & "/stat/wash.html'>НАЗАД К СПИСКУ</a></font></p></div>")
        Adds_html("</body></html>")


        ' The name is today's date as dd.MM.yyyy, so one file per day. A later run the same day
        ' overwrites it.
        SaveFileName = T_Kat & "HTML\" & Format(DateTime.Now, "dd.MM.yyyy")
        ' The file is written before the upload, so a failed upload still leaves the local copy.
        My.Computer.FileSystem.WriteAllText(SaveFileName & ".html", html_file, False)
        Try
            ' No progress dialog is shown and the timeout is 500 ms. The remote name repeats the
            ' local date name, and the host's account is the one config.ini names under the host.
            My.Computer.Network.UploadFile(SaveFileName & ".html", "ftp://files.example/wash/" & Txt_serial.Text & "/stat/" & Format(DateTime.Now, "dd.MM.yyyy") & ".html", objIniFile.GetString("files.example", "User", ""), objIniFile.GetString("files.example", "Password", ""), False, 500)
            TStatus.Text = "День Отправлен"
        Catch ex As Exception
            TStatus.Text = "Ошибка DAY html"
            ' On any upload error, only the status text and Cnt_Tmr_opr change.
            Cnt_Tmr_opr = 8
        End Try
    End Sub
#End Region
#Region "СМЕНА ПАРОЛЯ "
    Function PasswordEncrypting(pass As String) As String
        Dim crypto As New MainEnCryptingClass("100200")
        Return crypto.EncryptData(pass)
    End Function
    Function PasswordDecrypt(pass As String) As String
        Dim crypto As New MainEnCryptingClass("100200")
        Return crypto.DecryptData(pass)
    End Function
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Passwords is compared as plain text, which holds because a successful change decrypts it
        ' again after storing.
        If txt_old_pass.Text <> Passwords Then
            MsgBox("Ошибка! Не правильный старый пароль", MsgBoxStyle.Critical, "Смена пароля")
        Else
            ' An empty new field gets the same "passwords do not match" message as a mismatch.
            If txt_n_p1.Text = "" Or txt_n_p2.Text = "" Then
                MsgBox("Пароли не совпадают", MsgBoxStyle.Critical, "Смена пароля")
            ElseIf txt_n_p1.Text <> txt_n_p2.Text Then
                MsgBox("Пароли не совпадают", MsgBoxStyle.Critical, "Смена пароля")
            ElseIf txt_n_p1.Text = txt_n_p2.Text Then
                Passwords = PasswordEncrypting(txt_n_p1.Text)

                Dim regKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\ParkWash")
                ' The encrypted form is stored under HKCU\Software\ParkWash in the value "Format".
                regKey.SetValue("Format", Passwords)
                regKey.Close()
                ' Reading the value back and decrypting it restores Passwords to plain text for
                ' later comparisons.
                Passwords = PasswordDecrypt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ParkWash", "Format", ""))
                MsgBox("Пароль изменён!", MsgBoxStyle.Information, "Смена пароля")
                Button1.PerformClick()
            End If
        End If
        ' The inputs are cleared and frm_pass is re-enabled on every path, including the error
        ' ones.
        txt_old_pass.Text = ""
        txt_n_p1.Text = ""
        txt_n_p2.Text = ""
        frm_pass.txt_pass.Enabled = True
        frm_pass.txt_pass.Text = ""
    End Sub
#End Region

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, and the base class cleanup runs
            ' even if that throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
