<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.LoadCertButton = New System.Windows.Forms.Button
        Me.MainBox = New System.Windows.Forms.RichTextBox
        Me.SignatureBox = New System.Windows.Forms.TextBox
        Me.SignatureAlgBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.HashBox = New System.Windows.Forms.TextBox
        Me.HashAlgBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.SaveCertButton = New System.Windows.Forms.Button
        Me.ShowCertButton = New System.Windows.Forms.Button
        Me.HashFileBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CompareButton = New System.Windows.Forms.Button
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VolverMostrarBienvenidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AyudaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.AcercaDeMelteDexFreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.directorioAyuda = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuccessBox = New System.Windows.Forms.TextBox
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LoadCertButton
        '
        Me.LoadCertButton.Location = New System.Drawing.Point(16, 32)
        Me.LoadCertButton.Name = "LoadCertButton"
        Me.LoadCertButton.Size = New System.Drawing.Size(112, 64)
        Me.LoadCertButton.TabIndex = 0
        Me.LoadCertButton.Text = "Cargar archivo de &firma"
        Me.LoadCertButton.UseVisualStyleBackColor = True
        '
        'MainBox
        '
        Me.MainBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MainBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainBox.Location = New System.Drawing.Point(144, 32)
        Me.MainBox.Name = "MainBox"
        Me.MainBox.ReadOnly = True
        Me.MainBox.Size = New System.Drawing.Size(544, 96)
        Me.MainBox.TabIndex = 1
        Me.MainBox.TabStop = False
        Me.MainBox.Text = ""
        '
        'SignatureBox
        '
        Me.SignatureBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SignatureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SignatureBox.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SignatureBox.Location = New System.Drawing.Point(144, 168)
        Me.SignatureBox.Multiline = True
        Me.SignatureBox.Name = "SignatureBox"
        Me.SignatureBox.ReadOnly = True
        Me.SignatureBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SignatureBox.Size = New System.Drawing.Size(392, 80)
        Me.SignatureBox.TabIndex = 2
        Me.SignatureBox.TabStop = False
        '
        'SignatureAlgBox
        '
        Me.SignatureAlgBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SignatureAlgBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SignatureAlgBox.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SignatureAlgBox.Location = New System.Drawing.Point(542, 190)
        Me.SignatureAlgBox.Name = "SignatureAlgBox"
        Me.SignatureAlgBox.ReadOnly = True
        Me.SignatureAlgBox.Size = New System.Drawing.Size(144, 20)
        Me.SignatureAlgBox.TabIndex = 3
        Me.SignatureAlgBox.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Extracto de Firma:"
        '
        'HashBox
        '
        Me.HashBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HashBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HashBox.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HashBox.Location = New System.Drawing.Point(144, 256)
        Me.HashBox.Multiline = True
        Me.HashBox.Name = "HashBox"
        Me.HashBox.ReadOnly = True
        Me.HashBox.Size = New System.Drawing.Size(380, 40)
        Me.HashBox.TabIndex = 2
        Me.HashBox.TabStop = False
        '
        'HashAlgBox
        '
        Me.HashAlgBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HashAlgBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HashAlgBox.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HashAlgBox.Location = New System.Drawing.Point(542, 276)
        Me.HashAlgBox.Name = "HashAlgBox"
        Me.HashAlgBox.ReadOnly = True
        Me.HashAlgBox.Size = New System.Drawing.Size(144, 20)
        Me.HashAlgBox.TabIndex = 3
        Me.HashAlgBox.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 32)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Resumen contenido en la firma:"
        '
        'SaveCertButton
        '
        Me.SaveCertButton.Enabled = False
        Me.SaveCertButton.Location = New System.Drawing.Point(544, 136)
        Me.SaveCertButton.Name = "SaveCertButton"
        Me.SaveCertButton.Size = New System.Drawing.Size(144, 24)
        Me.SaveCertButton.TabIndex = 3
        Me.SaveCertButton.Text = "&Guardar certificado"
        Me.SaveCertButton.UseVisualStyleBackColor = True
        '
        'ShowCertButton
        '
        Me.ShowCertButton.Enabled = False
        Me.ShowCertButton.Location = New System.Drawing.Point(392, 136)
        Me.ShowCertButton.Name = "ShowCertButton"
        Me.ShowCertButton.Size = New System.Drawing.Size(144, 24)
        Me.ShowCertButton.TabIndex = 2
        Me.ShowCertButton.Text = "&Ver certificado"
        Me.ShowCertButton.UseVisualStyleBackColor = True
        '
        'HashFileBox
        '
        Me.HashFileBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HashFileBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HashFileBox.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HashFileBox.Location = New System.Drawing.Point(144, 320)
        Me.HashFileBox.Multiline = True
        Me.HashFileBox.Name = "HashFileBox"
        Me.HashFileBox.ReadOnly = True
        Me.HashFileBox.Size = New System.Drawing.Size(380, 40)
        Me.HashFileBox.TabIndex = 2
        Me.HashFileBox.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 336)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Resumen de archivo:"
        '
        'CompareButton
        '
        Me.CompareButton.Enabled = False
        Me.CompareButton.Location = New System.Drawing.Point(544, 320)
        Me.CompareButton.Name = "CompareButton"
        Me.CompareButton.Size = New System.Drawing.Size(144, 40)
        Me.CompareButton.TabIndex = 1
        Me.CompareButton.Text = "Obtener &resumen de un archivo:"
        Me.CompareButton.UseVisualStyleBackColor = True
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VolverMostrarBienvenidaToolStripMenuItem, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.ArchivoToolStripMenuItem.Text = "&Archivo"
        '
        'VolverMostrarBienvenidaToolStripMenuItem
        '
        Me.VolverMostrarBienvenidaToolStripMenuItem.Image = My.Resources.Resources.volver
        Me.VolverMostrarBienvenidaToolStripMenuItem.Name = "VolverMostrarBienvenidaToolStripMenuItem"
        Me.VolverMostrarBienvenidaToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.VolverMostrarBienvenidaToolStripMenuItem.Text = "Volver a mostrar Bienvenida"
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Image = My.Resources.Resources.salir
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.SalirToolStripMenuItem.Text = "Salir"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AyudaToolStripMenuItem1, Me.ToolStripSeparator1, Me.AcercaDeMelteDexFreeToolStripMenuItem})
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.AyudaToolStripMenuItem.Text = "Ay&uda"
        '
        'AyudaToolStripMenuItem1
        '
        Me.AyudaToolStripMenuItem1.Image = My.Resources.Resources.ayuda
        Me.AyudaToolStripMenuItem1.Name = "AyudaToolStripMenuItem1"
        Me.AyudaToolStripMenuItem1.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.AyudaToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.AyudaToolStripMenuItem1.Text = "Ayuda"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(180, 6)
        '
        'AcercaDeMelteDexFreeToolStripMenuItem
        '
        Me.AcercaDeMelteDexFreeToolStripMenuItem.Image = My.Resources.Resources.acercade
        Me.AcercaDeMelteDexFreeToolStripMenuItem.Name = "AcercaDeMelteDexFreeToolStripMenuItem"
        Me.AcercaDeMelteDexFreeToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.AcercaDeMelteDexFreeToolStripMenuItem.Text = "&Acerca de MelteDex"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.MenuStrip1.AllowMerge = False
        Me.MenuStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MenuStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.AyudaToolStripMenuItem})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(698, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'directorioAyuda
        '
        Me.directorioAyuda.AutoSize = True
        Me.directorioAyuda.Location = New System.Drawing.Point(19, 393)
        Me.directorioAyuda.Name = "directorioAyuda"
        Me.directorioAyuda.Size = New System.Drawing.Size(0, 13)
        Me.directorioAyuda.TabIndex = 6
        Me.directorioAyuda.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(541, 256)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Algoritmo Hash:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(541, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Algoritmo Firma:"
        '
        'SuccessBox
        '
        Me.SuccessBox.BackColor = System.Drawing.SystemColors.Control
        Me.SuccessBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SuccessBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuccessBox.Location = New System.Drawing.Point(144, 378)
        Me.SuccessBox.Multiline = True
        Me.SuccessBox.Name = "SuccessBox"
        Me.SuccessBox.Size = New System.Drawing.Size(408, 60)
        Me.SuccessBox.TabIndex = 9
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(698, 445)
        Me.Controls.Add(Me.SuccessBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.directorioAyuda)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.HashAlgBox)
        Me.Controls.Add(Me.SignatureAlgBox)
        Me.Controls.Add(Me.HashFileBox)
        Me.Controls.Add(Me.HashBox)
        Me.Controls.Add(Me.SignatureBox)
        Me.Controls.Add(Me.MainBox)
        Me.Controls.Add(Me.ShowCertButton)
        Me.Controls.Add(Me.SaveCertButton)
        Me.Controls.Add(Me.CompareButton)
        Me.Controls.Add(Me.LoadCertButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MelteDex"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LoadCertButton As System.Windows.Forms.Button
    Friend WithEvents MainBox As System.Windows.Forms.RichTextBox
    Friend WithEvents SignatureBox As System.Windows.Forms.TextBox
    Friend WithEvents SignatureAlgBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HashBox As System.Windows.Forms.TextBox
    Friend WithEvents HashAlgBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SaveCertButton As System.Windows.Forms.Button
    Friend WithEvents ShowCertButton As System.Windows.Forms.Button
    Friend WithEvents HashFileBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CompareButton As System.Windows.Forms.Button
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AyudaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AyudaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AcercaDeMelteDexFreeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents VolverMostrarBienvenidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents directorioAyuda As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SuccessBox As System.Windows.Forms.TextBox

End Class
