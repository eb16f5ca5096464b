<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraph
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
        Me.TChart1 = New Steema.TeeChart.TChart
        Me.SuspendLayout()
        '
        'TChart1
        '
        Me.TChart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TChart1.Location = New System.Drawing.Point(0, 0)
        Me.TChart1.Name = "TChart1"
        Me.TChart1.Size = New System.Drawing.Size(684, 393)
        Me.TChart1.TabIndex = 0
        '
        'frmGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 393)
        Me.Controls.Add(Me.TChart1)
        Me.Name = "frmGraph"
        Me.Text = "Daily Volume Graph"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TChart1 As Steema.TeeChart.TChart

End Class
