<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmchart
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanChart = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'PanChart
        '
        Me.PanChart.BackColor = System.Drawing.Color.White
        Me.PanChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanChart.Location = New System.Drawing.Point(0, 0)
        Me.PanChart.Name = "PanChart"
        Me.PanChart.Size = New System.Drawing.Size(800, 500)
        Me.PanChart.TabIndex = 0
        '
        'frmchart
        '
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.PanChart)
        Me.Name = "frmchart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "图表"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents PanChart As System.Windows.Forms.Panel
End Class
