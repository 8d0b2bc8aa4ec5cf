Partial Class frmcnfg
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents comboWortschatz As System.Windows.Forms.ComboBox

    'Das Formular überschreibt den Löschvorgang des Basisklassenformulars zum Bereinigen der Komponentenliste.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows-Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdcancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents btnSchrift As System.Windows.Forms.Button

    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents lblVorschau As System.Windows.Forms.Label
    'Hinweis: Die folgende Prozedur ist für den Windows-Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows-Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdcancel = New System.Windows.Forms.Button
        Me.lblVorschau = New System.Windows.Forms.Label
        Me.btnSchrift = New System.Windows.Forms.Button
        Me.btnColor = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.comboWortschatz = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(227, 254)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(56, 24)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "&OK"
        '
        'cmdcancel
        '
        Me.cmdcancel.Location = New System.Drawing.Point(318, 254)
        Me.cmdcancel.Name = "cmdcancel"
        Me.cmdcancel.Size = New System.Drawing.Size(56, 24)
        Me.cmdcancel.TabIndex = 1
        Me.cmdcancel.Text = "&Cancel"
        '
        'lblVorschau
        '
        Me.lblVorschau.BackColor = System.Drawing.Color.Black
        Me.lblVorschau.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorschau.ForeColor = System.Drawing.Color.Yellow
        Me.lblVorschau.Location = New System.Drawing.Point(14, 128)
        Me.lblVorschau.Name = "lblVorschau"
        Me.lblVorschau.Size = New System.Drawing.Size(360, 61)
        Me.lblVorschau.TabIndex = 2
        Me.lblVorschau.Text = "Vorschau"
        '
        'btnSchrift
        '
        Me.btnSchrift.Location = New System.Drawing.Point(132, 254)
        Me.btnSchrift.Name = "btnSchrift"
        Me.btnSchrift.Size = New System.Drawing.Size(56, 24)
        Me.btnSchrift.TabIndex = 4
        Me.btnSchrift.Text = "&Schrift"
        '
        'btnColor
        '
        Me.btnColor.Location = New System.Drawing.Point(40, 254)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(56, 24)
        Me.btnColor.TabIndex = 5
        Me.btnColor.Text = "&Farbe"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.super_spanisch_logo
        Me.PictureBox1.Location = New System.Drawing.Point(14, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(360, 100)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'comboWortschatz
        '
        Me.comboWortschatz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboWortschatz.FormattingEnabled = True
        Me.comboWortschatz.Location = New System.Drawing.Point(132, 211)
        Me.comboWortschatz.Name = "comboWortschatz"
        Me.comboWortschatz.Size = New System.Drawing.Size(242, 21)
        Me.comboWortschatz.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(88, 219)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 213)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Wortschatz wählen"
        '
        'frmcnfg
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(392, 293)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.comboWortschatz)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnColor)
        Me.Controls.Add(Me.btnSchrift)
        Me.Controls.Add(Me.lblVorschau)
        Me.Controls.Add(Me.cmdcancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmcnfg"
        Me.Text = "lannetia.de Bildschrimschoner"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
