''' <summary>
''' A folder picker: the text box shows the path, the button opens a folder dialog that starts
''' there, and only a dialog choice confirmed with OK raises FldrChg.
''' </summary>
Public Class UC_PthSel

    Public Event FldrChg()

#Region "Propiedades"
    'Carpeta seleccionada; asignarla desde código no lanza FldrChg
    Public Property SelPth() As String
        Get
            Return txtPth.Text
        End Get
        Set(ByVal value As String)
            txtPth.Text = value
            ' Keeps the dialog opening at the current folder.
            fbdPth.SelectedPath = value
        End Set
    End Property
#End Region

#Region "Controles"
    Private Sub cmdSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSel.Click
        If fbdPth.ShowDialog(Me) = DialogResult.OK Then
            SelPth = fbdPth.SelectedPath
            RaiseEvent FldrChg()
        End If
    End Sub
#End Region

End Class
