Partial Class FormEnc
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GotoNOAASample As System.Windows.Forms.Button
    Friend WithEvents GotoUKHOSample As System.Windows.Forms.Button
    Friend WithEvents CheckEncImprovements As System.Windows.Forms.CheckBox
    Friend WithEvents BtnTangential As System.Windows.Forms.Button
    Friend WithEvents BtnCyl As System.Windows.Forms.Button
    Friend WithEvents BtnMercator As System.Windows.Forms.Button
    Friend WithEvents S57Control1 As EncXControls.S57Control

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GotoNOAASample = New System.Windows.Forms.Button()
        Me.GotoUKHOSample = New System.Windows.Forms.Button()
        Me.CheckEncImprovements = New System.Windows.Forms.CheckBox()
        Me.BtnTangential = New System.Windows.Forms.Button()
        Me.BtnCyl = New System.Windows.Forms.Button()
        Me.BtnMercator = New System.Windows.Forms.Button()
        Me.S57Control1 = New EncXControls.S57Control()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(334, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(261, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Displays version information and the state of the OEM key. "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(601, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(251, 50)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "dongle state"
        '
        'GotoNOAASample
        '
        Me.GotoNOAASample.Location = New System.Drawing.Point(8, 8)
        Me.GotoNOAASample.Name = "GotoNOAASample"
        Me.GotoNOAASample.Size = New System.Drawing.Size(156, 23)
        Me.GotoNOAASample.TabIndex = 1
        Me.GotoNOAASample.Text = "Goto NOAA sample chart"
        Me.GotoNOAASample.UseVisualStyleBackColor = True
        '
        'GotoUKHOSample
        '
        Me.GotoUKHOSample.Location = New System.Drawing.Point(8, 35)
        Me.GotoUKHOSample.Name = "GotoUKHOSample"
        Me.GotoUKHOSample.Size = New System.Drawing.Size(156, 23)
        Me.GotoUKHOSample.TabIndex = 2
        Me.GotoUKHOSample.Text = "Goto UKHO sample chart"
        Me.GotoUKHOSample.UseVisualStyleBackColor = True
        '
        'CheckEncImprovements
        '
        Me.CheckEncImprovements.AutoSize = True
        Me.CheckEncImprovements.Location = New System.Drawing.Point(337, 34)
        Me.CheckEncImprovements.Name = "CheckEncImprovements"
        Me.CheckEncImprovements.Size = New System.Drawing.Size(193, 17)
        Me.CheckEncImprovements.TabIndex = 3
        Me.CheckEncImprovements.Text = "Non-standard display improvements"
        Me.CheckEncImprovements.UseVisualStyleBackColor = True
        '
        'BtnTangential
        '
        Me.BtnTangential.Location = New System.Drawing.Point(170, 34)
        Me.BtnTangential.Name = "BtnTangential"
        Me.BtnTangential.Size = New System.Drawing.Size(75, 23)
        Me.BtnTangential.TabIndex = 4
        Me.BtnTangential.Text = "Tangential"
        Me.BtnTangential.UseVisualStyleBackColor = True
        '
        'BtnCyl
        '
        Me.BtnCyl.Enabled = False
        Me.BtnCyl.Location = New System.Drawing.Point(170, 9)
        Me.BtnCyl.Name = "BtnCyl"
        Me.BtnCyl.Size = New System.Drawing.Size(75, 23)
        Me.BtnCyl.TabIndex = 5
        Me.BtnCyl.Text = "Cylindrical"
        Me.BtnCyl.UseVisualStyleBackColor = True
        '
        'BtnMercator
        '
        Me.BtnMercator.Location = New System.Drawing.Point(251, 8)
        Me.BtnMercator.Name = "BtnMercator"
        Me.BtnMercator.Size = New System.Drawing.Size(75, 23)
        Me.BtnMercator.TabIndex = 6
        Me.BtnMercator.Text = "Mercator"
        Me.BtnMercator.UseVisualStyleBackColor = True
        '
        'S57Control1
        '
        Me.S57Control1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.S57Control1.Location = New System.Drawing.Point(8, 64)
        Me.S57Control1.Name = "S57Control1"
        Me.S57Control1.Size = New System.Drawing.Size(848, 744)
        Me.S57Control1.TabIndex = 0
        '
        'FormEnc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(864, 813)
        Me.Controls.Add(Me.BtnMercator)
        Me.Controls.Add(Me.BtnCyl)
        Me.Controls.Add(Me.BtnTangential)
        Me.Controls.Add(Me.CheckEncImprovements)
        Me.Controls.Add(Me.GotoUKHOSample)
        Me.Controls.Add(Me.GotoNOAASample)
        Me.Controls.Add(Me.S57Control1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Name = "FormEnc"
        Me.Text = "EncX S-57/ENC Control Demo (use mouse wheel to zoom)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
