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
            swButtonClose = AddStandardButton("swButtonClose", "Close", 8)
            Controls.Add(pnlStandard)
            myDataset = New DataSet()
        End Sub

        ''' <summary>
        ''' A button of the left panel, at the given height.
        ''' </summary>
        Protected Function AddStandardButton(ByVal name As String, ByVal text As String, ByVal top As Integer) As swButtonGeneric
            Dim button As New swButtonGeneric()
            button.Name = name
            button.Text = text
            button.Location = New Point(8, top)
            button.Size = New Size(64, 64)
            pnlStandard.Controls.Add(button)
            Return button
        End Function

        Private Sub swButtonClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles swButtonClose.Click
            Close()
        End Sub

    End Class

End Namespace
