<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MettreAJour
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.TextBoxInfos = New System.Windows.Forms.TextBox
        Me.BoutonQuitter = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(230, 26)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Mise à jour des paramètres de la rotation écran " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "du PC portable" & _
            " Panasonic : CF-18 ou CF-19."
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(12, 180)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(116, 27)
        Me.ButtonOK.TabIndex = 17
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'TextBoxInfos
        '
        Me.TextBoxInfos.BackColor = System.Drawing.SystemColors.Control
        Me.TextBoxInfos.Location = New System.Drawing.Point(14, 19)
        Me.TextBoxInfos.Multiline = True
        Me.TextBoxInfos.Name = "TextBoxInfos"
        Me.TextBoxInfos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxInfos.Size = New System.Drawing.Size(227, 111)
        Me.TextBoxInfos.TabIndex = 22
        '
        'BoutonQuitter
        '
        Me.BoutonQuitter.Location = New System.Drawing.Point(143, 180)
        Me.BoutonQuitter.Name = "BoutonQuitter"
        Me.BoutonQuitter.Size = New System.Drawing.Size(116, 27)
        Me.BoutonQuitter.TabIndex = 23
        Me.BoutonQuitter.Text = "Quitter"
        Me.BoutonQuitter.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBoxInfos)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(247, 136)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Informations"
        '
        'MettreAJour
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(271, 215)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BoutonQuitter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonOK)
        Me.Name = "MettreAJour"
        Me.Text = "Mise à jour : Rotation Ecran"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents TextBoxInfos As System.Windows.Forms.TextBox
    Friend WithEvents BoutonQuitter As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class
