''' <summary>
''' The progress form shown while a sort runs. 003 and 004 both compile this file.
''' </summary>
Public Class Checking
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim message As New Label With {.Text = "Sorting is under way, please wait...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        Me.Controls.Add(message)
        Me.ClientSize = New Size(280, 70)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Khmer Unicode Sorting"
    End Sub

End Class
