Public Class MainForm
    Inherits Form

    Friend WithEvents lvInzeraty As ListView

    Public Sub New()
        lvInzeraty = New ListView()
        lvInzeraty.View = View.Details
        lvInzeraty.FullRowSelect = True
        lvInzeraty.Dock = DockStyle.Fill
        lvInzeraty.Columns.Add("Inzerát", 300)
        lvInzeraty.Columns.Add("Datum", 80)
        lvInzeraty.Columns.Add("Firma", 200)
        Controls.Add(lvInzeraty)
        Text = "Pracovní úřad"
        Size = New Size(640, 400)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim ads As Advertisement() = Advertisement.Convert(My.Settings.inzeraty)
        If ads IsNot Nothing Then
            For Each ad As Advertisement In ads
                lvInzeraty.Items.Add(ad.toLVI())
            Next
        End If
    End Sub

    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Dim ads(lvInzeraty.Items.Count - 1) As Advertisement
        For i As Integer = 0 To ads.GetUpperBound(0)
            ads(i) = lvInzeraty.Items(i).Tag
        Next
        My.Settings.inzeraty = Advertisement.Convert(ads)
    End Sub
End Class
