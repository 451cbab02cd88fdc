''' <summary>
''' Puts the assembly title into the caption, and the title and version on two label lines.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With My.Application.Info
            Me.Text = String.Format("Acerca de {0}", .Title)
            lblTit.Text = String.Format("{0}{1}Versión {2}", .Title, vbCrLf, .Version.ToString)
        End With
    End Sub

End Class
