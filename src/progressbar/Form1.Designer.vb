Namespace progressbar
Partial Class Form1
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
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 15
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(88, 144)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "1"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(88, 216)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.Text = "180"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Hastighet(1-3)"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 216)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Bredd"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Färg2"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Färg 1"
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AllowFullOpen = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(90, 168)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 23)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "Välj"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(90, 192)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(96, 23)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Välj"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(88, 240)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 11
        Me.TextBox2.Text = "25"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(0, 240)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Höjd"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 264)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Marginal (>0)"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(88, 264)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 14
        Me.TextBox3.Text = "4"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(200, 294)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TextBox3, Me.Label6, Me.TextBox2, Me.Label5, Me.Button3, Me.Button2, Me.TextBox4, Me.TextBox1, Me.Label3, Me.Label4, Me.Label2, Me.Label1})
        Me.Name = "Form1"
        Me.Text = "Custom pBar"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
