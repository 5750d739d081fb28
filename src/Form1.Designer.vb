<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Start = New System.Windows.Forms.Button()
        Me.Konec = New System.Windows.Forms.Button()
        Me.volba1 = New System.Windows.Forms.RadioButton()
        Me.volba2 = New System.Windows.Forms.RadioButton()
        Me.volba3 = New System.Windows.Forms.RadioButton()
        Me.Zastavit = New System.Windows.Forms.Button()
        Me.Kontrola = New System.Windows.Forms.Timer(Me.components)
        Me.datum = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cas = New System.Windows.Forms.MaskedTextBox()
        Me.ikona = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Menu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ObnovitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZastavitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OProgramuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KonecToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.volba4 = New System.Windows.Forms.RadioButton()
        Me.Menu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Start
        '
        Me.Start.Location = New System.Drawing.Point(15, 130)
        Me.Start.Name = "Start"
        Me.Start.Size = New System.Drawing.Size(53, 23)
        Me.Start.TabIndex = 0
        Me.Start.Text = "Start"
        '
        'Konec
        '
        Me.Konec.Location = New System.Drawing.Point(149, 130)
        Me.Konec.Name = "Konec"
        Me.Konec.Size = New System.Drawing.Size(53, 23)
        Me.Konec.TabIndex = 1
        Me.Konec.Text = "Konec"
        '
        'volba1
        '
        Me.volba1.AutoSize = True
        Me.volba1.Location = New System.Drawing.Point(71, 38)
        Me.volba1.Name = "volba1"
        Me.volba1.Size = New System.Drawing.Size(81, 17)
        Me.volba1.TabIndex = 7
        Me.volba1.Text = "Vypnout PC"
        '
        'volba2
        '
        Me.volba2.AutoSize = True
        Me.volba2.Location = New System.Drawing.Point(71, 61)
        Me.volba2.Name = "volba2"
        Me.volba2.Size = New System.Drawing.Size(63, 17)
        Me.volba2.TabIndex = 8
        Me.volba2.Text = "Odhlásit"
        '
        'volba3
        '
        Me.volba3.AutoSize = True
        Me.volba3.Location = New System.Drawing.Point(71, 84)
        Me.volba3.Name = "volba3"
        Me.volba3.Size = New System.Drawing.Size(80, 17)
        Me.volba3.TabIndex = 9
        Me.volba3.Text = "Restartovat"
        '
        'Zastavit
        '
        Me.Zastavit.Location = New System.Drawing.Point(81, 130)
        Me.Zastavit.Name = "Zastavit"
        Me.Zastavit.Size = New System.Drawing.Size(53, 23)
        Me.Zastavit.TabIndex = 11
        Me.Zastavit.Text = "Stop"
        '
        'Kontrola
        '
        Me.Kontrola.Interval = 10000
        '
        'datum
        '
        Me.datum.CustomFormat = "dddd dd.MM.yyyy  hh:mm"
        Me.datum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datum.Location = New System.Drawing.Point(15, 12)
        Me.datum.Name = "datum"
        Me.datum.Size = New System.Drawing.Size(83, 20)
        Me.datum.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(50, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Freeware by DALMERO v2.0"
        '
        'cas
        '
        Me.cas.Location = New System.Drawing.Point(162, 13)
        Me.cas.Mask = "00:00"
        Me.cas.Name = "cas"
        Me.cas.Size = New System.Drawing.Size(40, 20)
        Me.cas.TabIndex = 13
        Me.cas.Text = "0000"
        Me.cas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cas.ValidatingType = GetType(Date)
        '
        'ikona
        '
        Me.ikona.ContextMenuStrip = Me.Menu1
        Me.ikona.Icon = CType(resources.GetObject("ikona.Icon"), System.Drawing.Icon)
        Me.ikona.Text = "Autovypnutí"
        '
        'Menu1
        '
        Me.Menu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ObnovitToolStripMenuItem, Me.ZastavitToolStripMenuItem, Me.OProgramuToolStripMenuItem, Me.KonecToolStripMenuItem})
        Me.Menu1.Name = "Menu"
        Me.Menu1.Size = New System.Drawing.Size(153, 114)
        '
        'ObnovitToolStripMenuItem
        '
        Me.ObnovitToolStripMenuItem.Name = "ObnovitToolStripMenuItem"
        Me.ObnovitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ObnovitToolStripMenuItem.Text = "Obnovit"
        '
        'ZastavitToolStripMenuItem
        '
        Me.ZastavitToolStripMenuItem.Name = "ZastavitToolStripMenuItem"
        Me.ZastavitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ZastavitToolStripMenuItem.Text = "Zastavit"
        '
        'OProgramuToolStripMenuItem
        '
        Me.OProgramuToolStripMenuItem.Name = "OProgramuToolStripMenuItem"
        Me.OProgramuToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OProgramuToolStripMenuItem.Text = "O programu"
        '
        'KonecToolStripMenuItem
        '
        Me.KonecToolStripMenuItem.Name = "KonecToolStripMenuItem"
        Me.KonecToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.KonecToolStripMenuItem.Text = "Konec"
        '
        'volba4
        '
        Me.volba4.AutoSize = True
        Me.volba4.Location = New System.Drawing.Point(71, 107)
        Me.volba4.Name = "volba4"
        Me.volba4.Size = New System.Drawing.Size(96, 17)
        Me.volba4.TabIndex = 14
        Me.volba4.Text = "Uzamknout PC"
        '
        'Form1
        '
        Me.AcceptButton = Me.Konec
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(216, 170)
        Me.Controls.Add(Me.volba4)
        Me.Controls.Add(Me.cas)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Zastavit)
        Me.Controls.Add(Me.datum)
        Me.Controls.Add(Me.volba3)
        Me.Controls.Add(Me.volba2)
        Me.Controls.Add(Me.volba1)
        Me.Controls.Add(Me.Konec)
        Me.Controls.Add(Me.Start)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Autovypnutí"
        Me.Menu1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Start As System.Windows.Forms.Button
    Friend WithEvents Konec As System.Windows.Forms.Button
    Friend WithEvents volba1 As System.Windows.Forms.RadioButton
    Friend WithEvents volba2 As System.Windows.Forms.RadioButton
    Friend WithEvents volba3 As System.Windows.Forms.RadioButton
    Friend WithEvents Zastavit As System.Windows.Forms.Button
    Friend WithEvents Kontrola As System.Windows.Forms.Timer
    Friend WithEvents datum As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cas As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ikona As System.Windows.Forms.NotifyIcon
    Friend WithEvents Menu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ObnovitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZastavitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OProgramuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KonecToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents volba4 As System.Windows.Forms.RadioButton

End Class
