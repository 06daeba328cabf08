<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cTurnPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.btnA = New System.Windows.Forms.Button
        Me.btnB = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnC = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnA
        '
        Me.btnA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnA.BackColor = System.Drawing.Color.Green
        Me.btnA.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.btnA.ForeColor = System.Drawing.Color.White
        Me.btnA.Location = New System.Drawing.Point(0, 12)
        Me.btnA.Name = "btnA"
        Me.btnA.Size = New System.Drawing.Size(37, 12)
        Me.btnA.TabIndex = 0
        Me.btnA.Text = "btnA"
        '
        'btnB
        '
        Me.btnB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnB.BackColor = System.Drawing.Color.Green
        Me.btnB.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.btnB.ForeColor = System.Drawing.Color.White
        Me.btnB.Location = New System.Drawing.Point(0, 23)
        Me.btnB.Name = "btnB"
        Me.btnB.Size = New System.Drawing.Size(37, 12)
        Me.btnB.TabIndex = 1
        Me.btnB.Text = "btnB"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 11)
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnC
        '
        Me.btnC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnC.BackColor = System.Drawing.Color.Green
        Me.btnC.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.btnC.ForeColor = System.Drawing.Color.White
        Me.btnC.Location = New System.Drawing.Point(0, 34)
        Me.btnC.Name = "btnC"
        Me.btnC.Size = New System.Drawing.Size(37, 12)
        Me.btnC.TabIndex = 2
        Me.btnC.Text = "btnC"
        '
        'cTurnPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.btnC)
        Me.Controls.Add(Me.btnB)
        Me.Controls.Add(Me.btnA)
        Me.Controls.Add(Me.Label1)
        Me.Name = "cTurnPanel"
        Me.Size = New System.Drawing.Size(37, 48)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnA As System.Windows.Forms.Button
    Friend WithEvents btnB As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnC As System.Windows.Forms.Button

End Class
