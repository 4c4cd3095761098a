<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvailableUpdates
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtUpdates As System.Windows.Forms.TextBox
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdLater As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvailableUpdates))
        Me.txtUpdates = New System.Windows.Forms.TextBox
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.cmdLater = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tspbInstall = New System.Windows.Forms.ToolStripProgressBar
        Me.tsslInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtUpdates
        '
        Me.txtUpdates.Location = New System.Drawing.Point(7, 7)
        Me.txtUpdates.Multiline = True
        Me.txtUpdates.Name = "txtUpdates"
        Me.txtUpdates.ReadOnly = True
        Me.txtUpdates.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtUpdates.Size = New System.Drawing.Size(529, 117)
        Me.txtUpdates.TabIndex = 0
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(7, 130)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(146, 21)
        Me.cmdUpdate.TabIndex = 1
        Me.cmdUpdate.Text = "Jetzt updaten"
        '
        'cmdLater
        '
        Me.cmdLater.Location = New System.Drawing.Point(197, 130)
        Me.cmdLater.Name = "cmdLater"
        Me.cmdLater.Size = New System.Drawing.Size(146, 21)
        Me.cmdLater.TabIndex = 2
        Me.cmdLater.Text = "Später nochmals erinnern"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(390, 130)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(146, 21)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Abbruch"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslInfo, Me.tspbInstall})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 155)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(548, 22)
        Me.StatusStrip1.TabIndex = 4
        '
        'tspbInstall
        '
        Me.tspbInstall.Name = "tspbInstall"
        Me.tspbInstall.Size = New System.Drawing.Size(200, 16)
        Me.tspbInstall.Visible = False
        '
        'tsslInfo
        '
        Me.tsslInfo.Name = "tsslInfo"
        Me.tsslInfo.Size = New System.Drawing.Size(149, 17)
        Me.tsslInfo.Text = "Bitte warten. Download läuft."
        Me.tsslInfo.Visible = False
        '
        'frmAvailableUpdates
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(548, 177)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdLater)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.txtUpdates)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(556, 211)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(556, 211)
        Me.Name = "frmAvailableUpdates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reservationbook - Neue Updates verfügbar"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspbInstall As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
