<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form30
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
        Dim Label2 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim CodiceLabel As System.Windows.Forms.Label
        Dim AlLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form30))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.EntrateLimiteTextBox = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CodiceTextBox = New System.Windows.Forms.TextBox()
        Me.NominativoTextBox = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DataLimiteTextBox = New System.Windows.Forms.MaskedTextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.OFD1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Salva = New System.Windows.Forms.Button()
        Label2 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        CodiceLabel = New System.Windows.Forms.Label()
        AlLabel = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(28, 534)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(71, 13)
        Label2.TabIndex = 59
        Label2.Text = "Limite Entrate"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(43, 503)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(59, 13)
        Label3.TabIndex = 58
        Label3.Text = "Data limite:"
        '
        'CodiceLabel
        '
        CodiceLabel.AutoSize = True
        CodiceLabel.Location = New System.Drawing.Point(56, 451)
        CodiceLabel.Name = "CodiceLabel"
        CodiceLabel.Size = New System.Drawing.Size(43, 13)
        CodiceLabel.TabIndex = 56
        CodiceLabel.Text = "Codice:"
        '
        'AlLabel
        '
        AlLabel.AutoSize = True
        AlLabel.Location = New System.Drawing.Point(36, 477)
        AlLabel.Name = "AlLabel"
        AlLabel.Size = New System.Drawing.Size(63, 13)
        AlLabel.TabIndex = 57
        AlLabel.Text = "Nominativo:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(499, 65)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Button2
        '
        Me.Button2.Image = Global.TimbraCam.My.Resources.Resources.info2
        Me.Button2.Location = New System.Drawing.Point(286, 498)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(22, 22)
        Me.Button2.TabIndex = 61
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = Global.TimbraCam.My.Resources.Resources.info2
        Me.Button1.Location = New System.Drawing.Point(215, 446)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(22, 22)
        Me.Button1.TabIndex = 60
        Me.Button1.UseVisualStyleBackColor = True
        '
        'EntrateLimiteTextBox
        '
        Me.EntrateLimiteTextBox.Location = New System.Drawing.Point(105, 531)
        Me.EntrateLimiteTextBox.MaxLength = 16
        Me.EntrateLimiteTextBox.Name = "EntrateLimiteTextBox"
        Me.EntrateLimiteTextBox.Size = New System.Drawing.Size(58, 20)
        Me.EntrateLimiteTextBox.TabIndex = 51
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(15, 117)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(512, 325)
        Me.DataGridView1.TabIndex = 55
        '
        'CodiceTextBox
        '
        Me.CodiceTextBox.Location = New System.Drawing.Point(105, 448)
        Me.CodiceTextBox.MaxLength = 6
        Me.CodiceTextBox.Name = "CodiceTextBox"
        Me.CodiceTextBox.ReadOnly = True
        Me.CodiceTextBox.Size = New System.Drawing.Size(104, 20)
        Me.CodiceTextBox.TabIndex = 48
        '
        'NominativoTextBox
        '
        Me.NominativoTextBox.Location = New System.Drawing.Point(105, 474)
        Me.NominativoTextBox.MaxLength = 40
        Me.NominativoTextBox.Name = "NominativoTextBox"
        Me.NominativoTextBox.ReadOnly = True
        Me.NominativoTextBox.Size = New System.Drawing.Size(203, 20)
        Me.NominativoTextBox.TabIndex = 49
        '
        'Button4
        '
        Me.Button4.Image = Global.TimbraCam.My.Resources.Resources.AziendeBindingNavigatorSaveItem_Image
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(410, 467)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 54
        Me.Button4.Text = "&Salva"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = Global.TimbraCam.My.Resources.Resources.BindingNavigatorDeleteItem_Image
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(198, 531)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 53
        Me.Button5.Text = "&Elimina"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'DataLimiteTextBox
        '
        Me.DataLimiteTextBox.Location = New System.Drawing.Point(105, 500)
        Me.DataLimiteTextBox.Mask = "00/00/0000"
        Me.DataLimiteTextBox.Name = "DataLimiteTextBox"
        Me.DataLimiteTextBox.Size = New System.Drawing.Size(100, 20)
        Me.DataLimiteTextBox.TabIndex = 62
        Me.DataLimiteTextBox.ValidatingType = GetType(Date)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(194, 560)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(150, 23)
        Me.Button3.TabIndex = 63
        Me.Button3.Text = "Caricamento massivo"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 586)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(449, 91)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'OFD1
        '
        Me.OFD1.Filter = "*.txt)|*.txt"
        '
        'Button6
        '
        Me.Button6.Image = Global.TimbraCam.My.Resources.Resources.AziendeBindingNavigatorSaveItem_Image
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(386, 529)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(99, 23)
        Me.Button6.TabIndex = 65
        Me.Button6.Text = "&Salva Tutti"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Attivo", "Non attivo"})
        Me.ComboBox1.Location = New System.Drawing.Point(127, 90)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 66
        '
        'Salva
        '
        Me.Salva.Location = New System.Drawing.Point(336, 87)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(75, 23)
        Me.Salva.TabIndex = 67
        Me.Salva.Text = "Salva"
        Me.Salva.UseVisualStyleBackColor = True
        '
        'Form30
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 683)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.DataLimiteTextBox)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Me.EntrateLimiteTextBox)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(CodiceLabel)
        Me.Controls.Add(Me.CodiceTextBox)
        Me.Controls.Add(AlLabel)
        Me.Controls.Add(Me.NominativoTextBox)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form30"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestione limite timbrature"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents EntrateLimiteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CodiceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NominativoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents DataLimiteTextBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents OFD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Salva As System.Windows.Forms.Button
End Class
