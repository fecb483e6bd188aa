<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_IOF
    Inherits JK_Biblioteka_1.Form_Pusta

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_IOF))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.TS_Biblioteka = New System.Windows.Forms.ToolStrip
        Me.TSB_Autor = New System.Windows.Forms.ToolStripButton
        Me.TSB_Aktualizacja = New System.Windows.Forms.ToolStripButton
        Me.TSB_Poczta = New System.Windows.Forms.ToolStripButton
        Me.TSB_Konfiguracja = New System.Windows.Forms.ToolStripButton
        Me.TS1 = New System.Windows.Forms.ToolStrip
        Me.TSL_Status2 = New System.Windows.Forms.ToolStripLabel
        Me.TSB_Uwaga = New System.Windows.Forms.ToolStripButton
        Me.Panel_Glowny = New System.Windows.Forms.Panel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.LabelXLS = New System.Windows.Forms.Label
        Me.LabelXML = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonSaveAsXLS = New System.Windows.Forms.Button
        Me.Button_OpenXML = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ButtonKonwertuj = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CheckBox_Foto = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TS_Biblioteka.SuspendLayout()
        Me.TS1.SuspendLayout()
        Me.Panel_Glowny.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.InsetDouble
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel_Glowny, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(412, 454)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.TS_Biblioteka, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TS1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 426)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(406, 25)
        Me.TableLayoutPanel2.TabIndex = 11
        '
        'TS_Biblioteka
        '
        Me.TS_Biblioteka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TS_Biblioteka.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS_Biblioteka.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Autor, Me.TSB_Aktualizacja, Me.TSB_Poczta, Me.TSB_Konfiguracja})
        Me.TS_Biblioteka.Location = New System.Drawing.Point(311, 0)
        Me.TS_Biblioteka.Name = "TS_Biblioteka"
        Me.TS_Biblioteka.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TS_Biblioteka.Size = New System.Drawing.Size(95, 25)
        Me.TS_Biblioteka.TabIndex = 10
        Me.TS_Biblioteka.Text = "ToolStrip6"
        '
        'TSB_Autor
        '
        Me.TSB_Autor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Autor.Image = CType(resources.GetObject("TSB_Autor.Image"), System.Drawing.Image)
        Me.TSB_Autor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Autor.Name = "TSB_Autor"
        Me.TSB_Autor.Size = New System.Drawing.Size(23, 22)
        Me.TSB_Autor.Text = "Autor"
        Me.TSB_Autor.ToolTipText = "O autorze"
        '
        'TSB_Aktualizacja
        '
        Me.TSB_Aktualizacja.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Aktualizacja.Image = CType(resources.GetObject("TSB_Aktualizacja.Image"), System.Drawing.Image)
        Me.TSB_Aktualizacja.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Aktualizacja.Name = "TSB_Aktualizacja"
        Me.TSB_Aktualizacja.Size = New System.Drawing.Size(23, 22)
        Me.TSB_Aktualizacja.Text = "Aktualizacja"
        Me.TSB_Aktualizacja.ToolTipText = "Sprawdzenie czy jest aktualizacja"
        '
        'TSB_Poczta
        '
        Me.TSB_Poczta.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Poczta.Image = CType(resources.GetObject("TSB_Poczta.Image"), System.Drawing.Image)
        Me.TSB_Poczta.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Poczta.Name = "TSB_Poczta"
        Me.TSB_Poczta.Size = New System.Drawing.Size(23, 22)
        Me.TSB_Poczta.Text = "Poczta"
        Me.TSB_Poczta.ToolTipText = "Wysłanie poczty"
        '
        'TSB_Konfiguracja
        '
        Me.TSB_Konfiguracja.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Konfiguracja.Image = CType(resources.GetObject("TSB_Konfiguracja.Image"), System.Drawing.Image)
        Me.TSB_Konfiguracja.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Konfiguracja.Name = "TSB_Konfiguracja"
        Me.TSB_Konfiguracja.Size = New System.Drawing.Size(23, 22)
        Me.TSB_Konfiguracja.Text = "Konfiguracja"
        '
        'TS1
        '
        Me.TS1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TS1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Status2, Me.TSB_Uwaga})
        Me.TS1.Location = New System.Drawing.Point(0, 0)
        Me.TS1.Name = "TS1"
        Me.TS1.Size = New System.Drawing.Size(311, 25)
        Me.TS1.TabIndex = 9
        Me.TS1.Text = "ToolStrip3"
        '
        'TSL_Status2
        '
        Me.TSL_Status2.Name = "TSL_Status2"
        Me.TSL_Status2.Size = New System.Drawing.Size(38, 22)
        Me.TSL_Status2.Text = "Status"
        '
        'TSB_Uwaga
        '
        Me.TSB_Uwaga.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Uwaga.Image = CType(resources.GetObject("TSB_Uwaga.Image"), System.Drawing.Image)
        Me.TSB_Uwaga.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Uwaga.Name = "TSB_Uwaga"
        Me.TSB_Uwaga.Size = New System.Drawing.Size(23, 22)
        Me.TSB_Uwaga.Text = "ToolStripButton1"
        Me.TSB_Uwaga.Visible = False
        '
        'Panel_Glowny
        '
        Me.Panel_Glowny.Controls.Add(Me.CheckBox_Foto)
        Me.Panel_Glowny.Controls.Add(Me.Label2)
        Me.Panel_Glowny.Controls.Add(Me.ComboBox1)
        Me.Panel_Glowny.Controls.Add(Me.TextBox1)
        Me.Panel_Glowny.Controls.Add(Me.LabelXLS)
        Me.Panel_Glowny.Controls.Add(Me.LabelXML)
        Me.Panel_Glowny.Controls.Add(Me.Label1)
        Me.Panel_Glowny.Controls.Add(Me.ButtonSaveAsXLS)
        Me.Panel_Glowny.Controls.Add(Me.Button_OpenXML)
        Me.Panel_Glowny.Controls.Add(Me.CheckBox1)
        Me.Panel_Glowny.Controls.Add(Me.ButtonKonwertuj)
        Me.Panel_Glowny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Glowny.Location = New System.Drawing.Point(3, 3)
        Me.Panel_Glowny.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Glowny.MinimumSize = New System.Drawing.Size(0, 25)
        Me.Panel_Glowny.Name = "Panel_Glowny"
        Me.Panel_Glowny.Size = New System.Drawing.Size(406, 420)
        Me.Panel_Glowny.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(20, 33)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(359, 20)
        Me.TextBox1.TabIndex = 45
        '
        'LabelXLS
        '
        Me.LabelXLS.Location = New System.Drawing.Point(20, 259)
        Me.LabelXLS.Name = "LabelXLS"
        Me.LabelXLS.Size = New System.Drawing.Size(359, 45)
        Me.LabelXLS.TabIndex = 44
        Me.LabelXLS.Text = "Nie wybrano pliku!"
        '
        'LabelXML
        '
        Me.LabelXML.Location = New System.Drawing.Point(20, 158)
        Me.LabelXML.Name = "LabelXML"
        Me.LabelXML.Size = New System.Drawing.Size(359, 45)
        Me.LabelXML.TabIndex = 43
        Me.LabelXML.Text = "Nie wybrano pliku!"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Przedrostek KODU towaru (skrót nazwy dostwcy):"
        '
        'ButtonSaveAsXLS
        '
        Me.ButtonSaveAsXLS.BackgroundImage = CType(resources.GetObject("ButtonSaveAsXLS.BackgroundImage"), System.Drawing.Image)
        Me.ButtonSaveAsXLS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonSaveAsXLS.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.ButtonSaveAsXLS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonSaveAsXLS.Image = CType(resources.GetObject("ButtonSaveAsXLS.Image"), System.Drawing.Image)
        Me.ButtonSaveAsXLS.Location = New System.Drawing.Point(20, 206)
        Me.ButtonSaveAsXLS.Name = "ButtonSaveAsXLS"
        Me.ButtonSaveAsXLS.Size = New System.Drawing.Size(359, 50)
        Me.ButtonSaveAsXLS.TabIndex = 40
        Me.ButtonSaveAsXLS.Text = "Zapisz jako XLS"
        Me.ButtonSaveAsXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ButtonSaveAsXLS.UseVisualStyleBackColor = True
        '
        'Button_OpenXML
        '
        Me.Button_OpenXML.BackgroundImage = CType(resources.GetObject("Button_OpenXML.BackgroundImage"), System.Drawing.Image)
        Me.Button_OpenXML.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_OpenXML.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_OpenXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_OpenXML.Image = CType(resources.GetObject("Button_OpenXML.Image"), System.Drawing.Image)
        Me.Button_OpenXML.Location = New System.Drawing.Point(20, 105)
        Me.Button_OpenXML.Name = "Button_OpenXML"
        Me.Button_OpenXML.Size = New System.Drawing.Size(359, 50)
        Me.Button_OpenXML.TabIndex = 39
        Me.Button_OpenXML.Text = "Wybierz plik XML"
        Me.Button_OpenXML.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button_OpenXML.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(20, 70)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(180, 29)
        Me.CheckBox1.TabIndex = 36
        Me.CheckBox1.Text = "Czy to jest plik ""FULL"" ?"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ButtonKonwertuj
        '
        Me.ButtonKonwertuj.BackgroundImage = CType(resources.GetObject("ButtonKonwertuj.BackgroundImage"), System.Drawing.Image)
        Me.ButtonKonwertuj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonKonwertuj.Enabled = False
        Me.ButtonKonwertuj.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.ButtonKonwertuj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonKonwertuj.Image = CType(resources.GetObject("ButtonKonwertuj.Image"), System.Drawing.Image)
        Me.ButtonKonwertuj.Location = New System.Drawing.Point(23, 353)
        Me.ButtonKonwertuj.Name = "ButtonKonwertuj"
        Me.ButtonKonwertuj.Size = New System.Drawing.Size(359, 50)
        Me.ButtonKonwertuj.TabIndex = 35
        Me.ButtonKonwertuj.Text = "Konwertuj teraz"
        Me.ButtonKonwertuj.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ButtonKonwertuj.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Polski", "Angielski"})
        Me.ComboBox1.Location = New System.Drawing.Point(23, 326)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(171, 21)
        Me.ComboBox1.TabIndex = 46
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 310)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(174, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Konwertuj język (o ile jest dostępny)"
        '
        'CheckBox_Foto
        '
        Me.CheckBox_Foto.AutoSize = True
        Me.CheckBox_Foto.Checked = True
        Me.CheckBox_Foto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Foto.Location = New System.Drawing.Point(252, 326)
        Me.CheckBox_Foto.Name = "CheckBox_Foto"
        Me.CheckBox_Foto.Size = New System.Drawing.Size(85, 17)
        Me.CheckBox_Foto.TabIndex = 48
        Me.CheckBox_Foto.Text = "Pobieraj foto"
        Me.CheckBox_Foto.UseVisualStyleBackColor = True
        '
        'Form_IOF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 478)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form_IOF"
        Me.Text = "JK_Konwerter_IOF_OPT"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TS_Biblioteka.ResumeLayout(False)
        Me.TS_Biblioteka.PerformLayout()
        Me.TS1.ResumeLayout(False)
        Me.TS1.PerformLayout()
        Me.Panel_Glowny.ResumeLayout(False)
        Me.Panel_Glowny.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TS_Biblioteka As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_Autor As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Aktualizacja As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Poczta As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Konfiguracja As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSL_Status2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSB_Uwaga As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel_Glowny As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonKonwertuj As System.Windows.Forms.Button
    Friend WithEvents Button_OpenXML As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonSaveAsXLS As System.Windows.Forms.Button
    Friend WithEvents LabelXLS As System.Windows.Forms.Label
    Friend WithEvents LabelXML As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_Foto As System.Windows.Forms.CheckBox

End Class
