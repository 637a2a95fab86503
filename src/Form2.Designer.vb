<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.WB_Bing = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'WB_Bing
        '
        Me.WB_Bing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WB_Bing.Location = New System.Drawing.Point(0, 0)
        Me.WB_Bing.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WB_Bing.Name = "WB_Bing"
        Me.WB_Bing.ScriptErrorsSuppressed = True
        Me.WB_Bing.Size = New System.Drawing.Size(784, 562)
        Me.WB_Bing.TabIndex = 0
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.WB_Bing)
        Me.Name = "Form2"
        Me.ShowInTaskbar = False
        Me.Text = "Bing"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WB_Bing As System.Windows.Forms.WebBrowser
End Class
