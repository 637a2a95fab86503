<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Me.components = New System.ComponentModel.Container()
        Me.ntInc = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OuvrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LangueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AProposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitterToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BordureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolaroidToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentrerMagickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RéelleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptimiserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PleinÉcranToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Choix1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Choix2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Choix3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Choix4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrenchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EspagnolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItalienToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllemandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer_Wallpaper = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ntInc
        '
        Me.ntInc.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ntInc.Text = "ZapBing"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OuvrirToolStripMenuItem, Me.ModeToolStripMenuItem, Me.LangueToolStripMenuItem, Me.HelpToolStripMenuItem, Me.AProposToolStripMenuItem, Me.QuitterToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'OuvrirToolStripMenuItem
        '
        Me.OuvrirToolStripMenuItem.Name = "OuvrirToolStripMenuItem"
        '
        'ModeToolStripMenuItem
        '
        Me.ModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BordureToolStripMenuItem, Me.PolaroidToolStripMenuItem, Me.PileToolStripMenuItem, Me.CentrerMagickToolStripMenuItem, Me.RéelleToolStripMenuItem, Me.OptimiserToolStripMenuItem, Me.PleinÉcranToolStripMenuItem})
        Me.ModeToolStripMenuItem.Name = "ModeToolStripMenuItem"
        '
        'LangueToolStripMenuItem
        '
        Me.LangueToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.FrenchToolStripMenuItem, Me.EspagnolToolStripMenuItem, Me.ItalienToolStripMenuItem, Me.AllemandToolStripMenuItem})
        Me.LangueToolStripMenuItem.Name = "LangueToolStripMenuItem"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        '
        'AProposToolStripMenuItem
        '
        Me.AProposToolStripMenuItem.Name = "AProposToolStripMenuItem"
        '
        'QuitterToolStripMenuItem2
        '
        Me.QuitterToolStripMenuItem2.Name = "QuitterToolStripMenuItem2"
        '
        'BordureToolStripMenuItem
        '
        Me.BordureToolStripMenuItem.Name = "BordureToolStripMenuItem"
        '
        'PolaroidToolStripMenuItem
        '
        Me.PolaroidToolStripMenuItem.Name = "PolaroidToolStripMenuItem"
        '
        'PileToolStripMenuItem
        '
        Me.PileToolStripMenuItem.Name = "PileToolStripMenuItem"
        '
        'CentrerMagickToolStripMenuItem
        '
        Me.CentrerMagickToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TousToolStripMenuItem, Me.Choix1ToolStripMenuItem, Me.Choix2ToolStripMenuItem, Me.Choix3ToolStripMenuItem, Me.Choix4ToolStripMenuItem})
        Me.CentrerMagickToolStripMenuItem.Name = "CentrerMagickToolStripMenuItem"
        '
        'RéelleToolStripMenuItem
        '
        Me.RéelleToolStripMenuItem.Name = "RéelleToolStripMenuItem"
        '
        'OptimiserToolStripMenuItem
        '
        Me.OptimiserToolStripMenuItem.Name = "OptimiserToolStripMenuItem"
        '
        'PleinÉcranToolStripMenuItem
        '
        Me.PleinÉcranToolStripMenuItem.Name = "PleinÉcranToolStripMenuItem"
        '
        'TousToolStripMenuItem
        '
        Me.TousToolStripMenuItem.Name = "TousToolStripMenuItem"
        '
        'Choix1ToolStripMenuItem
        '
        Me.Choix1ToolStripMenuItem.Name = "Choix1ToolStripMenuItem"
        '
        'Choix2ToolStripMenuItem
        '
        Me.Choix2ToolStripMenuItem.Name = "Choix2ToolStripMenuItem"
        '
        'Choix3ToolStripMenuItem
        '
        Me.Choix3ToolStripMenuItem.Name = "Choix3ToolStripMenuItem"
        '
        'Choix4ToolStripMenuItem
        '
        Me.Choix4ToolStripMenuItem.Name = "Choix4ToolStripMenuItem"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'FrenchToolStripMenuItem
        '
        Me.FrenchToolStripMenuItem.Name = "FrenchToolStripMenuItem"
        Me.FrenchToolStripMenuItem.Text = "Français"
        '
        'EspagnolToolStripMenuItem
        '
        Me.EspagnolToolStripMenuItem.Name = "EspagnolToolStripMenuItem"
        Me.EspagnolToolStripMenuItem.Text = "Español"
        '
        'ItalienToolStripMenuItem
        '
        Me.ItalienToolStripMenuItem.Name = "ItalienToolStripMenuItem"
        Me.ItalienToolStripMenuItem.Text = "Italiano"
        '
        'AllemandToolStripMenuItem
        '
        Me.AllemandToolStripMenuItem.Name = "AllemandToolStripMenuItem"
        Me.AllemandToolStripMenuItem.Text = "Deutsch"
        '
        'Timer_Wallpaper
        '
        Me.Timer_Wallpaper.Interval = 900000
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(120, 40)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form3"
        Me.ShowInTaskbar = False
        Me.Text = "ZapBing"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ntInc As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OuvrirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LangueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AProposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuitterToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BordureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PolaroidToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CentrerMagickToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RéelleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptimiserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PleinÉcranToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choix1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choix2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choix3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choix4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrenchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EspagnolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItalienToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllemandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_Wallpaper As System.Windows.Forms.Timer
End Class
