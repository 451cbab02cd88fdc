<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_PthSel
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
        Me.txtPth = New System.Windows.Forms.TextBox()
        Me.cmdSel = New System.Windows.Forms.Button()
        Me.fbdPth = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'txtPth
        '
        Me.txtPth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPth.Location = New System.Drawing.Point(0, 1)
        Me.txtPth.Name = "txtPth"
        Me.txtPth.ReadOnly = True
        Me.txtPth.Size = New System.Drawing.Size(286, 21)
        Me.txtPth.TabIndex = 0
        '
        'cmdSel
        '
        Me.cmdSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSel.Location = New System.Drawing.Point(290, 0)
        Me.cmdSel.Name = "cmdSel"
        Me.cmdSel.Size = New System.Drawing.Size(29, 23)
        Me.cmdSel.TabIndex = 1
        Me.cmdSel.Text = "..."
        Me.cmdSel.UseVisualStyleBackColor = True
        '
        'fbdPth
        '
        Me.fbdPth.Description = "Carpeta base"
        '
        'UC_PthSel
        '
        Me.Controls.Add(Me.cmdSel)
        Me.Controls.Add(Me.txtPth)
        Me.Name = "UC_PthSel"
        Me.Size = New System.Drawing.Size(319, 23)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPth As System.Windows.Forms.TextBox
    Friend WithEvents cmdSel As System.Windows.Forms.Button
    Friend WithEvents fbdPth As System.Windows.Forms.FolderBrowserDialog

End Class
