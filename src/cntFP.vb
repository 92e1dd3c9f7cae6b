''' <summary>
''' The progress window: mcntFPintPbar(0) is the maximum and mcntFPintPbar(1) the count done.
''' </summary>
Public Class cntFP
    Inherits Form

    Public mcntFPintPbar(1) As Integer
    Private ReadOnly mlblCount As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Private ReadOnly mpbrCount As New ProgressBar With {.Dock = DockStyle.Bottom}

    Public Sub New()
        ClientSize = New Size(320, 70)
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        StartPosition = FormStartPosition.CenterScreen
        Controls.AddRange({mlblCount, mpbrCount})
    End Sub

    ''' <summary>Shows the counts at once; intMode says what is being done (6 = printing).</summary>
    Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        If intMode = 6 Then Text = "印刷中"
        mpbrCount.Maximum = mcntFPintPbar(0)
        mpbrCount.Value = Math.Min(mcntFPintPbar(1), mcntFPintPbar(0))
        mlblCount.Text = mcntFPintPbar(1) & " / " & mcntFPintPbar(0)
        Refresh()
    End Sub

End Class
