Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        App.Close()
    End Sub

    <Fact>
    Public Sub OpensWithTheSavedBayCountTariffAndFreeTime()
        App.Clean("[FORM]" & vbCrLf & "MaxPost=4")
        ' Tariff and free time are written to the current user's registry before start, so the
        ' load picks them up.
        Registry.CurrentUser.CreateSubKey("Software\ParkWash").SetValue("pay", "1,5")
        Registry.CurrentUser.CreateSubKey("Software\ParkWash").SetValue("free", "30")
        App.Start()
        Assert.Equal("4", App.Run(Function(F) F.Cmb_max_post.Text))
        ' Four bays give a form width of 484 and a panel width of 470.
        Assert.Equal(462 + 22, App.Run(Function(F) F.Width))
        Assert.Equal(462 + 8, App.Run(Function(F) F.Panel1.Width))
        Assert.Equal("1,5", App.Run(Function(F) F.Lbl_tarif.Text))
        Assert.Equal("30", App.Run(Function(F) F.Lbl_free.Text))
        Assert.False(App.Run(Function(F) F.Pan_Admin.Visible))
    End Sub

    <Fact>
    Public Sub AdminPanelOpensOnlyWithThePasswordAndButton1ClosesIt()
        App.Clean()
        App.Start()
        ' A wrong password leaves the admin panel closed.
        App.Login("wrong")
        Assert.False(App.Run(Function(F) F.Pan_Admin.Visible))
        ' Typing the right password alone closes frm_pass and opens the panel, with no button
        ' pressed.
        App.Run(Sub(F) Wash_Time_2021.My.MyProject.Forms.frm_pass.txt_pass.Text = Ustanovki.Passwords)
        Assert.True(App.WaitFor(Function(F) App.FindForm(GetType(frm_pass)) Is Nothing))
        ' While the admin panel is open, Panno is hidden.
        Assert.True(App.Run(Function(F) F.Pan_Admin.Visible AndAlso Not Panno.Visible))
        Assert.Equal(251, App.Run(Function(F) F.Cmb_zaezd.Items.Count))
        Assert.Equal(7, App.Run(Function(F) F.Cmb_color_post1.Items.Count))
        App.Run(Sub(F) F.Button1.PerformClick())
        ' Button1 closes the admin panel and brings Panno back.
        Assert.True(App.Run(Function(F) Not F.Pan_Admin.Visible AndAlso Panno.Visible))
    End Sub

End Class
