<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCloseOutlook
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdRetry As System.Windows.Forms.Button
    Friend WithEvents cmdCloseOutlook As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdRetry = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCloseOutlook = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdRetry
        '
        Me.cmdRetry.Location = New System.Drawing.Point(5, 92)
        Me.cmdRetry.Name = "cmdRetry"
        Me.cmdRetry.Size = New System.Drawing.Size(91, 21)
        Me.cmdRetry.TabIndex = 0
        Me.cmdRetry.Text = "Wiederholen"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 7)
        Me.Label1.MaximumSize = New System.Drawing.Size(287, 82)
        Me.Label1.MinimumSize = New System.Drawing.Size(287, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(287, 82)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Zum Installieren des Updates müssen Sie Outlook schließen"
        '
        'cmdCloseOutlook
        '
        Me.cmdCloseOutlook.Location = New System.Drawing.Point(103, 92)
        Me.cmdCloseOutlook.Name = "cmdCloseOutlook"
        Me.cmdCloseOutlook.Size = New System.Drawing.Size(105, 21)
        Me.cmdCloseOutlook.TabIndex = 2
        Me.cmdCloseOutlook.Text = "Outlook schließen"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(215, 92)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(77, 21)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Abbrechen"
        '
        'frmCloseOutlook
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(300, 116)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdCloseOutlook)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdRetry)
        Me.MinimumSize = New System.Drawing.Size(308, 112)
        Me.Name = "frmCloseOutlook"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Outlook schließen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
