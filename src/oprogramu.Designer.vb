<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class oprogramu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Popis = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Popis
        '
        Me.Popis.AutoSize = True
        Me.Popis.Location = New System.Drawing.Point(12, 15)
        Me.Popis.Name = "Popis"
        Me.Popis.Size = New System.Drawing.Size(100, 13)
        Me.Popis.TabIndex = 0
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(81, 45)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(53, 23)
        Me.OK.TabIndex = 1
        Me.OK.Text = "OK"
        '
        'oprogramu
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(216, 80)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Popis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "oprogramu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "O programu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Popis As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button

End Class
