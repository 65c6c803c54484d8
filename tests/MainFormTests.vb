Public Class MainFormTests
    <Fact>
    Public Sub StoredAdsAreListedAndKeptOnClose()
        Dim stored As String = "Účetní" & Chr(2) & "Řepka s.r.o." & Chr(2) & "1.12.2026" & Chr(2) & "http://localhost/1" & Chr(2) & Color.Red.ToArgb() _
            & Chr(1) & "Zedník" & Chr(2) & "Stavby" & Chr(2) & "2.12.2026" & Chr(2) & "http://localhost/2" & Chr(2) & "0"
        My.Settings.inzeraty = stored
        Dim form As New MainForm()
        form.Show()
        Assert.Equal(2, form.lvInzeraty.Items.Count)
        Assert.Equal("Účetní", form.lvInzeraty.Items(0).Text)
        Assert.Equal(Color.Red.ToArgb(), form.lvInzeraty.Items(0).BackColor.ToArgb())
        Assert.Equal(SystemColors.Window, form.lvInzeraty.Items(1).BackColor)
        My.Settings.inzeraty = ""
        form.Close()
        Assert.Equal(stored, My.Settings.inzeraty)
    End Sub
End Class
