''' <summary>
''' Lists job advertisements and keeps them between runs in the inzeraty setting. Load restores
''' stored ads, the fetch button turns each match of the stored pattern on the downloaded page into
''' an ad, and closing writes all ads back. Ads go into the inzeraty list and the view together, in
''' the same order, and the color handler relies on each row's Tag holding its ad.
''' </summary>
Public Class MainForm
    Inherits Form

    Friend WithEvents lvInzeraty As ListView
    Friend WithEvents txtAdresa As TextBox
    Friend WithEvents btnNacist As Button
    Friend WithEvents btnBarva As Button
    Private inzeraty As New ArrayList

    Public Sub New()
        lvInzeraty = New ListView()
        lvInzeraty.View = View.Details
        lvInzeraty.FullRowSelect = True
        lvInzeraty.Dock = DockStyle.Fill
        lvInzeraty.Columns.Add("Inzerát", 300)
        lvInzeraty.Columns.Add("Datum", 80)
        lvInzeraty.Columns.Add("Firma", 200)
        Controls.Add(lvInzeraty)
        Dim panel As New Panel()
        panel.Dock = DockStyle.Top
        panel.Height = 24
        txtAdresa = New TextBox()
        txtAdresa.Dock = DockStyle.Fill
        txtAdresa.Text = My.Settings.adresa
        btnNacist = New Button()
        btnNacist.Text = "Načíst"
        btnNacist.Dock = DockStyle.Right
        btnBarva = New Button()
        btnBarva.Text = "Barva..."
        btnBarva.Dock = DockStyle.Right
        ' Docking is laid out from the last-added control back, so Barva takes the right edge,
        ' Načíst sits left of it and the text box fills the rest.
        panel.Controls.Add(txtAdresa)
        panel.Controls.Add(btnNacist)
        panel.Controls.Add(btnBarva)
        Controls.Add(panel)
        Text = "Pracovní úřad"
        Size = New Size(640, 400)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' An empty stored string gives Nothing, so a first run lists nothing.
        Dim ads As Advertisement() = Advertisement.Convert(My.Settings.inzeraty)
        If ads IsNot Nothing Then
            inzeraty.AddRange(ads)
            For Each ad As Advertisement In ads
                lvInzeraty.Items.Add(ad.toLVI())
            Next
        End If
    End Sub

    Private Sub btnNacist_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNacist.Click
        ' The address is saved before the download, so it is kept even if reading fails.
        My.Settings.adresa = txtAdresa.Text
        For Each m As Match In Regex.Matches(WebRetrieve.ReadPage(txtAdresa.Text), My.Settings.vzor)
            Dim ad As New Advertisement(m.Groups("text").Value, m.Groups("firma").Value, m.Groups("datum").Value, m.Groups("odkaz").Value)
            ' Duplicates are judged by link alone, so fetching the same page again adds nothing.
            If Not Advertisement.contains(inzeraty, ad.odkaz) Then
                inzeraty.Add(ad)
                lvInzeraty.Items.Add(ad.toLVI())
            End If
        Next
    End Sub

    Private Sub btnBarva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBarva.Click
        Dim dialog As New ColorDialog()
        If dialog.ShowDialog() = DialogResult.OK Then
            For Each lvi As ListViewItem In lvInzeraty.SelectedItems
                DirectCast(lvi.Tag, Advertisement).color = dialog.Color.ToArgb()
                lvi.BackColor = dialog.Color
            Next
        End If
    End Sub

    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        My.Settings.inzeraty = Advertisement.Convert(inzeraty.ToArray(GetType(Advertisement)))
    End Sub
End Class
