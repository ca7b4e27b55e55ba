<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Budget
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Valider = New System.Windows.Forms.Button
        Me.Annuler = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.DateEmis = New System.Windows.Forms.DateTimePicker
        Me.DateDecis = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.CaractExec = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Principal = New System.Windows.Forms.CheckBox
        Me.Annexe = New System.Windows.Forms.CheckBox
        Me.Avancement = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.NoDM = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Valider
        '
        Me.Valider.Location = New System.Drawing.Point(555, 237)
        Me.Valider.Name = "Valider"
        Me.Valider.Size = New System.Drawing.Size(107, 30)
        Me.Valider.TabIndex = 1
        Me.Valider.Text = "Valider"
        Me.Valider.UseVisualStyleBackColor = True
        '
        'Annuler
        '
        Me.Annuler.Location = New System.Drawing.Point(434, 237)
        Me.Annuler.Name = "Annuler"
        Me.Annuler.Size = New System.Drawing.Size(107, 29)
        Me.Annuler.TabIndex = 2
        Me.Annuler.Text = "Annuler"
        Me.Annuler.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(119, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Date d'émission"
        '
        'DateEmis
        '
        Me.DateEmis.Checked = False
        Me.DateEmis.CustomFormat = "dd/MM/yyyy"
        Me.DateEmis.Location = New System.Drawing.Point(280, 6)
        Me.DateEmis.Name = "DateEmis"
        Me.DateEmis.Size = New System.Drawing.Size(178, 20)
        Me.DateEmis.TabIndex = 4
        Me.DateEmis.TabStop = False
        '
        'DateDecis
        '
        Me.DateDecis.Checked = False
        Me.DateDecis.CustomFormat = "dd/MM/yyyy"
        Me.DateDecis.Location = New System.Drawing.Point(281, 46)
        Me.DateDecis.Name = "DateDecis"
        Me.DateDecis.Size = New System.Drawing.Size(178, 20)
        Me.DateDecis.TabIndex = 6
        Me.DateDecis.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(167, 18)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Date de la décision"
        '
        'CaractExec
        '
        Me.CaractExec.Checked = False
        Me.CaractExec.CustomFormat = "dd/MM/yyyy"
        Me.CaractExec.Location = New System.Drawing.Point(282, 73)
        Me.CaractExec.Name = "CaractExec"
        Me.CaractExec.Size = New System.Drawing.Size(178, 20)
        Me.CaractExec.TabIndex = 8
        Me.CaractExec.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(245, 18)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Date du caractère exécutoire"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(497, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 18)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Budget"
        '
        'Principal
        '
        Me.Principal.AutoSize = True
        Me.Principal.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Principal.Location = New System.Drawing.Point(575, 6)
        Me.Principal.Name = "Principal"
        Me.Principal.Size = New System.Drawing.Size(96, 22)
        Me.Principal.TabIndex = 10
        Me.Principal.Text = "Principal"
        Me.Principal.UseVisualStyleBackColor = True
        '
        'Annexe
        '
        Me.Annexe.AutoSize = True
        Me.Annexe.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annexe.Location = New System.Drawing.Point(575, 27)
        Me.Annexe.Name = "Annexe"
        Me.Annexe.Size = New System.Drawing.Size(87, 22)
        Me.Annexe.TabIndex = 11
        Me.Annexe.Text = "Annexe"
        Me.Annexe.UseVisualStyleBackColor = True
        '
        'Avancement
        '
        Me.Avancement.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Avancement.Location = New System.Drawing.Point(15, 137)
        Me.Avancement.Multiline = True
        Me.Avancement.Name = "Avancement"
        Me.Avancement.Size = New System.Drawing.Size(647, 91)
        Me.Avancement.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AllowDrop = True
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label5.Location = New System.Drawing.Point(197, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(292, 23)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Génération du fichier XML"
        '
        'NoDM
        '
        Me.NoDM.Location = New System.Drawing.Point(511, 83)
        Me.NoDM.MaxLength = 10
        Me.NoDM.Name = "NoDM"
        Me.NoDM.Size = New System.Drawing.Size(151, 20)
        Me.NoDM.TabIndex = 14
        Me.NoDM.Visible = False
        '
        'Label6
        '
        Me.Label6.AllowDrop = True
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(524, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Numéro de DM"
        Me.Label6.Visible = False
        '
        'Budget
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 271)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NoDM)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Avancement)
        Me.Controls.Add(Me.Annexe)
        Me.Controls.Add(Me.Principal)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CaractExec)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DateDecis)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DateEmis)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Annuler)
        Me.Controls.Add(Me.Valider)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Budget"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DéMatérialisation des Actes Budgétaires (Version du 16/12/2016)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Valider As System.Windows.Forms.Button
    Friend WithEvents Annuler As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateEmis As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateDecis As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CaractExec As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Principal As System.Windows.Forms.CheckBox
    Friend WithEvents Annexe As System.Windows.Forms.CheckBox
    Friend WithEvents Avancement As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NoDM As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
