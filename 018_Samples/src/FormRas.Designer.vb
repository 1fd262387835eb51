<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRas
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

    Friend WithEvents RasControl1 As EncXControls.RasControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents magnifyCtrl As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblMagnify As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RasControl1 = New EncXControls.RasControl()
        Me.magnifyCtrl = New System.Windows.Forms.NumericUpDown()
        Me.LblMagnify = New System.Windows.Forms.Label()
        CType(Me.magnifyCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 56)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Displays the state of the OEM key. "
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(523, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(291, 56)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Need DS_Active for chart data to be displayed."
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(271, 35)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(106, 22)
        Me.TextBox1.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(267, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 19)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Choose Chart"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(383, 32)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(52, 28)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Go"
        '
        'RasControl1
        '
        Me.RasControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RasControl1.Location = New System.Drawing.Point(10, 104)
        Me.RasControl1.Name = "RasControl1"
        Me.RasControl1.Size = New System.Drawing.Size(804, 631)
        Me.RasControl1.TabIndex = 0
        '
        'magnifyCtrl
        '
        Me.magnifyCtrl.Increment = New Decimal(New Integer() {25, 0, 0, 0})
        Me.magnifyCtrl.Location = New System.Drawing.Point(366, 71)
        Me.magnifyCtrl.Maximum = New Decimal(New Integer() {4000, 0, 0, 0})
        Me.magnifyCtrl.Minimum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.magnifyCtrl.Name = "magnifyCtrl"
        Me.magnifyCtrl.ReadOnly = True
        Me.magnifyCtrl.Size = New System.Drawing.Size(69, 22)
        Me.magnifyCtrl.TabIndex = 9
        Me.magnifyCtrl.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'LblMagnify
        '
        Me.LblMagnify.AutoSize = True
        Me.LblMagnify.Location = New System.Drawing.Point(12, 76)
        Me.LblMagnify.Name = "LblMagnify"
        Me.LblMagnify.Size = New System.Drawing.Size(348, 17)
        Me.LblMagnify.TabIndex = 10
        Me.LblMagnify.Text = "Magnify - change with this control or use mouse wheel"
        '
        'FormRas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(824, 741)
        Me.Controls.Add(Me.LblMagnify)
        Me.Controls.Add(Me.magnifyCtrl)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RasControl1)
        Me.Name = "FormRas"
        Me.Text = "EncX Ras View"
        CType(Me.magnifyCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
