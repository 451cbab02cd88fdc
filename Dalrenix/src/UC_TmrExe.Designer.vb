<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_TmrExe
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblTmp = New System.Windows.Forms.Label()
        Me.tmrSeg = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblTmp
        '
        Me.lblTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTmp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTmp.Name = "lblTmp"
        Me.lblTmp.TabIndex = 0
        Me.lblTmp.Text = "00:00:00"
        Me.lblTmp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrSeg
        '
        Me.tmrSeg.Interval = 1000
        '
        'UC_TmrExe
        '
        Me.Controls.Add(Me.lblTmp)
        Me.Name = "UC_TmrExe"
        Me.Size = New System.Drawing.Size(75, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTmp As System.Windows.Forms.Label
    Friend WithEvents tmrSeg As System.Windows.Forms.Timer

End Class
