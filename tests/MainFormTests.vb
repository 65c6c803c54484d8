''' <summary>
''' Drives MainForm through its settings and buttons: stored ads must be listed, colored and written
''' back unchanged on close, and repeated fetches must list each ad of the page once.
''' </summary>
Public Class MainFormTests
    <Fact>
    Public Sub StoredAdsAreListedAndKeptOnClose()
        ' Fields are joined by Chr(2) and ads by Chr(1); the last field is the ARGB color, and the
        ' second ad's 0 must leave its row on the default Window background.
        Dim stored As String = "Účetní" & Chr(2) & "Řepka s.r.o." & Chr(2) & "1.12.2026" & Chr(2) & "http://localhost/1" & Chr(2) & Color.Red.ToArgb() _
            & Chr(1) & "Zedník" & Chr(2) & "Stavby" & Chr(2) & "2.12.2026" & Chr(2) & "http://localhost/2" & Chr(2) & "0"
        My.Settings.inzeraty = stored
        Dim form As New MainForm()
        form.Show()
        Assert.Equal(2, form.lvInzeraty.Items.Count)
        Assert.Equal("Účetní", form.lvInzeraty.Items(0).Text)
        Assert.Equal(Color.Red.ToArgb(), form.lvInzeraty.Items(0).BackColor.ToArgb())
        Assert.Equal(SystemColors.Window, form.lvInzeraty.Items(1).BackColor)
        ' Clearing the setting first proves the close handler rewrote it.
        My.Settings.inzeraty = ""
        form.Close()
        Assert.Equal(stored, My.Settings.inzeraty)
    End Sub

    <Fact>
    Public Sub FetchListsEachAdOfThePageOnce()
        My.Settings.inzeraty = ""
        Dim form As New MainForm()
        form.Show()
        form.btnNacist.PerformClick()
        form.btnNacist.PerformClick()
        Dim rows = From item As ListViewItem In form.lvInzeraty.Items
                   Let ad = DirectCast(item.Tag, Advertisement)
                   Select String.Join("|", item.SubItems(0).Text, item.SubItems(1).Text, item.SubItems(2).Text, ad.odkaz)
        Assert.Equal({"Účetní na zkrácený úvazek|14.12.2026|Řehoř a syn s.r.o.|http://localhost:8080/inzerat/1",
                      "Kuchař/kuchařka|15.12.2026|Hostinec U Dvou Růží|http://localhost:8080/inzerat/2"}, rows)
        ' A fetch from this address must leave the two rows unchanged.
        form.txtAdresa.Text = "http://localhost:8080/?charset=neznama"
        form.btnNacist.PerformClick()
        Assert.Equal(2, form.lvInzeraty.Items.Count)
        form.Close()
    End Sub
End Class
