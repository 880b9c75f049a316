''' <summary>
''' Builds a window with numeric inputs for amplitude in per mille, frequency in hertz and duration
''' in milliseconds, plus a Play button, arranged in a two-column table that sizes itself to its
''' contents. Clicking Play passes the three current input values to Beep.Play.
''' </summary>
Public Class Form1
    Inherits Form

    Friend Amplitude As New NumericUpDown With {.Maximum = 1000, .Value = 500}
    Friend Frequency As New NumericUpDown With {.Minimum = 1, .Maximum = 22050, .Value = 1000}
    Friend Duration As New NumericUpDown With {.Minimum = 1, .Maximum = 60000, .Value = 1000}
    Friend WithEvents Play As New Button With {.Text = "Play"}

    Public Sub New()
        Text = "InfraUltra Sound Generator"
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        Dim Table As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True}
        ' The table fills row by row across two columns, so each label sits beside its input and
        ' Play lands alone in the last row.
        For Each C As Control In {New Label With {.Text = "Amplitude (‰)"}, Amplitude,
                                  New Label With {.Text = "Frequency (Hz)"}, Frequency,
                                  New Label With {.Text = "Duration (ms)"}, Duration, Play}
            Table.Controls.Add(C)
        Next
        Controls.Add(Table)
    End Sub

    Private Sub Play_Click(sender As Object, e As EventArgs) Handles Play.Click
        Beep.Play(Amplitude.Value, Frequency.Value, Duration.Value)
    End Sub
End Class
