''' <summary>
''' Progress window: a bar at mcntFPintPbar(1) of mcntFPintPbar(0), shown and refreshed by
''' cntsubFP_Disp while the report runs.
''' </summary>
Public Class cntFP
    Inherits Form

    ''' <summary>(0) the bar's maximum, (1) its value.</summary>
    Public mcntFPintPbar(1) As Integer
    Private ReadOnly mpgbBar As New ProgressBar With {.Dock = DockStyle.Fill}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 24)
        Controls.Add(mpgbBar)
    End Sub

    ''' <summary>Shows the window with its bar; the caption names the step intMode (6: the report run).</summary>
    Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        Text = gstrPGMID & If(intMode = 6, " 帳票作成中", " 処理中")
        mpgbBar.Maximum = mcntFPintPbar(0)
        mpgbBar.Value = mcntFPintPbar(1)
        If Not Visible Then Show()
        Refresh()
    End Sub
End Class
