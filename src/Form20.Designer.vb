<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form20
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.ButtonC = New System.Windows.Forms.Button()
        Me.Button0 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(10, 10)
        Me.Button1.Size = New System.Drawing.Size(55, 55)
        Me.Button1.Text = "1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.TabStop = False
        Me.Button1.Name = "Button1"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(70, 10)
        Me.Button2.Size = New System.Drawing.Size(55, 55)
        Me.Button2.Text = "2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.TabStop = False
        Me.Button2.Name = "Button2"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(130, 10)
        Me.Button3.Size = New System.Drawing.Size(55, 55)
        Me.Button3.Text = "3"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.TabStop = False
        Me.Button3.Name = "Button3"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(10, 70)
        Me.Button4.Size = New System.Drawing.Size(55, 55)
        Me.Button4.Text = "4"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.TabStop = False
        Me.Button4.Name = "Button4"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(70, 70)
        Me.Button5.Size = New System.Drawing.Size(55, 55)
        Me.Button5.Text = "5"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.TabStop = False
        Me.Button5.Name = "Button5"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(130, 70)
        Me.Button6.Size = New System.Drawing.Size(55, 55)
        Me.Button6.Text = "6"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.TabStop = False
        Me.Button6.Name = "Button6"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(10, 130)
        Me.Button7.Size = New System.Drawing.Size(55, 55)
        Me.Button7.Text = "7"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.TabStop = False
        Me.Button7.Name = "Button7"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(70, 130)
        Me.Button8.Size = New System.Drawing.Size(55, 55)
        Me.Button8.Text = "8"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.TabStop = False
        Me.Button8.Name = "Button8"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(130, 130)
        Me.Button9.Size = New System.Drawing.Size(55, 55)
        Me.Button9.Text = "9"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.TabStop = False
        Me.Button9.Name = "Button9"
        '
        'ButtonC
        '
        Me.ButtonC.Location = New System.Drawing.Point(10, 190)
        Me.ButtonC.Size = New System.Drawing.Size(55, 55)
        Me.ButtonC.Text = "C"
        Me.ButtonC.UseVisualStyleBackColor = True
        Me.ButtonC.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonC.TabStop = False
        Me.ButtonC.Name = "ButtonC"
        '
        'Button0
        '
        Me.Button0.Location = New System.Drawing.Point(70, 190)
        Me.Button0.Size = New System.Drawing.Size(55, 55)
        Me.Button0.Text = "0"
        Me.Button0.UseVisualStyleBackColor = True
        Me.Button0.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button0.TabStop = False
        Me.Button0.Name = "Button0"
        '
        'Form20
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Orange
        Me.ClientSize = New System.Drawing.Size(190, 250)
        Me.Controls.Add(Me.Button0)
        Me.Controls.Add(Me.ButtonC)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        TopMost = True
        Me.Name = "Form20"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tastierino"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents ButtonC As System.Windows.Forms.Button
    Friend WithEvents Button0 As System.Windows.Forms.Button
End Class
