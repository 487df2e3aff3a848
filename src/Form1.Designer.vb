<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SigPlusNET1 = New Topaz.SigPlusNET
        Me.SigPlusNET2 = New Topaz.SigPlusNET
        Me.cmdSign1 = New System.Windows.Forms.Button
        Me.cmdClear1 = New System.Windows.Forms.Button
        Me.cmdSign2 = New System.Windows.Forms.Button
        Me.cmdClear2 = New System.Windows.Forms.Button
        Me.cmdPlaceSigs = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'SigPlusNET1
        '
        Me.SigPlusNET1.BackColor = System.Drawing.Color.White
        Me.SigPlusNET1.ForeColor = System.Drawing.Color.Black
        Me.SigPlusNET1.Location = New System.Drawing.Point(12, 12)
        Me.SigPlusNET1.Name = "SigPlusNET1"
        Me.SigPlusNET1.Size = New System.Drawing.Size(241, 104)
        Me.SigPlusNET1.TabIndex = 0
        Me.SigPlusNET1.Text = "SigPlusNET1"
        '
        'SigPlusNET2
        '
        Me.SigPlusNET2.BackColor = System.Drawing.Color.White
        Me.SigPlusNET2.ForeColor = System.Drawing.Color.Black
        Me.SigPlusNET2.Location = New System.Drawing.Point(282, 12)
        Me.SigPlusNET2.Name = "SigPlusNET2"
        Me.SigPlusNET2.Size = New System.Drawing.Size(241, 104)
        Me.SigPlusNET2.TabIndex = 1
        Me.SigPlusNET2.Text = "SigPlusNET2"
        '
        'cmdSign1
        '
        Me.cmdSign1.Location = New System.Drawing.Point(12, 122)
        Me.cmdSign1.Name = "cmdSign1"
        Me.cmdSign1.Size = New System.Drawing.Size(75, 23)
        Me.cmdSign1.TabIndex = 2
        Me.cmdSign1.Text = "Sign"
        Me.cmdSign1.UseVisualStyleBackColor = True
        '
        'cmdClear1
        '
        Me.cmdClear1.Location = New System.Drawing.Point(178, 122)
        Me.cmdClear1.Name = "cmdClear1"
        Me.cmdClear1.Size = New System.Drawing.Size(75, 23)
        Me.cmdClear1.TabIndex = 3
        Me.cmdClear1.Text = "Clear"
        Me.cmdClear1.UseVisualStyleBackColor = True
        '
        'cmdSign2
        '
        Me.cmdSign2.Location = New System.Drawing.Point(282, 122)
        Me.cmdSign2.Name = "cmdSign2"
        Me.cmdSign2.Size = New System.Drawing.Size(75, 23)
        Me.cmdSign2.TabIndex = 4
        Me.cmdSign2.Text = "Sign"
        Me.cmdSign2.UseVisualStyleBackColor = True
        '
        'cmdClear2
        '
        Me.cmdClear2.Location = New System.Drawing.Point(448, 122)
        Me.cmdClear2.Name = "cmdClear2"
        Me.cmdClear2.Size = New System.Drawing.Size(75, 23)
        Me.cmdClear2.TabIndex = 5
        Me.cmdClear2.Text = "Clear"
        Me.cmdClear2.UseVisualStyleBackColor = True
        '
        'cmdPlaceSigs
        '
        Me.cmdPlaceSigs.Location = New System.Drawing.Point(178, 166)
        Me.cmdPlaceSigs.Name = "cmdPlaceSigs"
        Me.cmdPlaceSigs.Size = New System.Drawing.Size(179, 23)
        Me.cmdPlaceSigs.TabIndex = 6
        Me.cmdPlaceSigs.Text = "Place Signatures"
        Me.cmdPlaceSigs.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(535, 201)
        Me.Controls.Add(Me.cmdPlaceSigs)
        Me.Controls.Add(Me.cmdClear2)
        Me.Controls.Add(Me.cmdSign2)
        Me.Controls.Add(Me.cmdClear1)
        Me.Controls.Add(Me.cmdSign1)
        Me.Controls.Add(Me.SigPlusNET2)
        Me.Controls.Add(Me.SigPlusNET1)
        Me.Name = "Form1"
        Me.Text = "SigPlusNET Existing PDF Signing Demo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SigPlusNET1 As Topaz.SigPlusNET
    Friend WithEvents SigPlusNET2 As Topaz.SigPlusNET
    Friend WithEvents cmdSign1 As System.Windows.Forms.Button
    Friend WithEvents cmdClear1 As System.Windows.Forms.Button
    Friend WithEvents cmdSign2 As System.Windows.Forms.Button
    Friend WithEvents cmdClear2 As System.Windows.Forms.Button
    Friend WithEvents cmdPlaceSigs As System.Windows.Forms.Button

End Class
