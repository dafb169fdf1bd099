' The program's standard window: the button panel on the left, holding the Close button, and the
' window's data set.
Imports Melralin.Solutions.swWindowControls

Namespace Global.melralin.solutions.swfrmStandard

    Public Class swfrmStandard
        Inherits Form

        Friend WithEvents pnlStandard As Panel
        Friend WithEvents swButtonClose As swButtonGeneric
        Friend myDataset As DataSet

        Public Sub New()
            pnlStandard = New Panel()
            pnlStandard.Name = "pnlStandard"
            pnlStandard.Dock = DockStyle.Left
            pnlStandard.Width = 80
            swButtonClose = New swButtonGeneric()
            swButtonClose.Name = "swButtonClose"
            swButtonClose.Text = "Close"
            swButtonClose.Location = New Point(8, 8)
            swButtonClose.Size = New Size(64, 64)
            pnlStandard.Controls.Add(swButtonClose)
            Controls.Add(pnlStandard)
            myDataset = New DataSet()
        End Sub

        Private Sub swButtonClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles swButtonClose.Click
            Close()
        End Sub

    End Class

End Namespace
