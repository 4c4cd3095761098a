Partial Public Class frmUpdate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtUN As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtUN = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(56, 119)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 21)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "CurrentVersions"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(56, 161)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 21)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "GetLatestVersion"
        '
        'txtUN
        '
        Me.txtUN.Location = New System.Drawing.Point(56, 210)
        Me.txtUN.Name = "txtUN"
        Me.txtUN.Size = New System.Drawing.Size(105, 20)
        Me.txtUN.TabIndex = 2
        Me.txtUN.Text = "TextBox1"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(217, 168)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(91, 21)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "UpdateList"
        '
        'frmUpdate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(349, 253)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button3, Me.txtUN, Me.Button2, Me.Button1})
        Me.Name = "frmUpdate"
        Me.Text = "Reservierungsbuch - Autoupdate"
        Me.ResumeLayout(False)

    End Sub

End Class
