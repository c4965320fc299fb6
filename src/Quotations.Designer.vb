<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Quotations
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Quotations))
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnRandom = New System.Windows.Forms.Button
        Me.btnAbout = New System.Windows.Forms.Button
        Me.chkQotd = New System.Windows.Forms.CheckBox
        Me.chkAllGreatQuotes = New System.Windows.Forms.CheckBox
        Me.btnReload = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(13, 382)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(97, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(429, 382)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnRandom
        '
        Me.btnRandom.Location = New System.Drawing.Point(221, 382)
        Me.btnRandom.Name = "btnRandom"
        Me.btnRandom.Size = New System.Drawing.Size(97, 23)
        Me.btnRandom.TabIndex = 5
        Me.btnRandom.Text = "Random &Quote"
        Me.btnRandom.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(325, 382)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(97, 23)
        Me.btnAbout.TabIndex = 7
        Me.btnAbout.Text = "&About"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'chkQotd
        '
        Me.chkQotd.AutoSize = True
        Me.chkQotd.Checked = True
        Me.chkQotd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQotd.Location = New System.Drawing.Point(192, 356)
        Me.chkQotd.Name = "chkQotd"
        Me.chkQotd.Size = New System.Drawing.Size(49, 17)
        Me.chkQotd.TabIndex = 8
        Me.chkQotd.Text = "Qotd"
        Me.chkQotd.UseVisualStyleBackColor = True
        '
        'chkAllGreatQuotes
        '
        Me.chkAllGreatQuotes.AutoSize = True
        Me.chkAllGreatQuotes.Location = New System.Drawing.Point(247, 356)
        Me.chkAllGreatQuotes.Name = "chkAllGreatQuotes"
        Me.chkAllGreatQuotes.Size = New System.Drawing.Size(99, 17)
        Me.chkAllGreatQuotes.TabIndex = 9
        Me.chkAllGreatQuotes.Text = "All great quotes"
        Me.chkAllGreatQuotes.UseVisualStyleBackColor = True
        '
        'btnReload
        '
        Me.btnReload.Location = New System.Drawing.Point(117, 382)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(97, 23)
        Me.btnReload.TabIndex = 10
        Me.btnReload.Text = "&Reload"
        Me.btnReload.UseVisualStyleBackColor = True
        '
        'Quotations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 415)
        Me.Controls.Add(Me.btnReload)
        Me.Controls.Add(Me.chkAllGreatQuotes)
        Me.Controls.Add(Me.chkQotd)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnRandom)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Quotations"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quote of the day!"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnRandom As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents chkQotd As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllGreatQuotes As System.Windows.Forms.CheckBox
    Friend WithEvents btnReload As System.Windows.Forms.Button
End Class
