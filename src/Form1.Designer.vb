<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ORDERSLINESBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ORDERSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ORDERSBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ORDERSBindingSource2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ORDERSBindingSource3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.ORDERIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CLIENTDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TOTALDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DATETIMEDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TYPEDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ORDERSBindingSource4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ORDERSDataSet = New BradeRo.ORDERSDataSet()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ORDERSTableAdapter = New BradeRo.ORDERSDataSetTableAdapters.ORDERSTableAdapter()
        Me.ORDERSDataSetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ORDERSDataSet1 = New BradeRo.ORDERSDataSet1()
        Me.PRINTERSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PRINTERSTableAdapter = New BradeRo.ORDERSDataSet1TableAdapters.PRINTERSTableAdapter()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OpzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampaLayoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfermaAutomaticaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.ORDERSLINESBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ORDERSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ORDERSBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ORDERSBindingSource2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ORDERSBindingSource3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ORDERSBindingSource4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ORDERSDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ORDERSDataSetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ORDERSDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRINTERSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.PaleGreen
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.Button2.FlatAppearance.BorderSize = 2
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(12, 27)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(232, 45)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "RICEVI ORDINI"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'DataGridView3
        '
        Me.DataGridView3.AutoGenerateColumns = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ORDERIDDataGridViewTextBoxColumn, Me.CLIENTDataGridViewTextBoxColumn, Me.TOTALDataGridViewTextBoxColumn, Me.DATETIMEDataGridViewTextBoxColumn, Me.TYPEDataGridViewTextBoxColumn})
        Me.DataGridView3.DataSource = Me.ORDERSBindingSource4
        Me.DataGridView3.Location = New System.Drawing.Point(12, 127)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.RowHeadersWidth = 51
        Me.DataGridView3.RowTemplate.Height = 24
        Me.DataGridView3.Size = New System.Drawing.Size(679, 442)
        Me.DataGridView3.TabIndex = 6
        '
        'ORDERIDDataGridViewTextBoxColumn
        '
        Me.ORDERIDDataGridViewTextBoxColumn.DataPropertyName = "ORDER_ID"
        Me.ORDERIDDataGridViewTextBoxColumn.HeaderText = "N. ORDINE"
        Me.ORDERIDDataGridViewTextBoxColumn.MinimumWidth = 6
        Me.ORDERIDDataGridViewTextBoxColumn.Name = "ORDERIDDataGridViewTextBoxColumn"
        Me.ORDERIDDataGridViewTextBoxColumn.Width = 125
        '
        'CLIENTDataGridViewTextBoxColumn
        '
        Me.CLIENTDataGridViewTextBoxColumn.DataPropertyName = "CLIENT"
        Me.CLIENTDataGridViewTextBoxColumn.HeaderText = "CLIENTE"
        Me.CLIENTDataGridViewTextBoxColumn.MinimumWidth = 6
        Me.CLIENTDataGridViewTextBoxColumn.Name = "CLIENTDataGridViewTextBoxColumn"
        Me.CLIENTDataGridViewTextBoxColumn.Width = 125
        '
        'TOTALDataGridViewTextBoxColumn
        '
        Me.TOTALDataGridViewTextBoxColumn.DataPropertyName = "TOTAL"
        Me.TOTALDataGridViewTextBoxColumn.HeaderText = "TOTALE"
        Me.TOTALDataGridViewTextBoxColumn.MinimumWidth = 6
        Me.TOTALDataGridViewTextBoxColumn.Name = "TOTALDataGridViewTextBoxColumn"
        Me.TOTALDataGridViewTextBoxColumn.Width = 125
        '
        'DATETIMEDataGridViewTextBoxColumn
        '
        Me.DATETIMEDataGridViewTextBoxColumn.DataPropertyName = "DATE_TIME"
        Me.DATETIMEDataGridViewTextBoxColumn.HeaderText = "DATA"
        Me.DATETIMEDataGridViewTextBoxColumn.MinimumWidth = 6
        Me.DATETIMEDataGridViewTextBoxColumn.Name = "DATETIMEDataGridViewTextBoxColumn"
        Me.DATETIMEDataGridViewTextBoxColumn.Width = 125
        '
        'TYPEDataGridViewTextBoxColumn
        '
        Me.TYPEDataGridViewTextBoxColumn.DataPropertyName = "TYPE"
        Me.TYPEDataGridViewTextBoxColumn.HeaderText = "TIPO"
        Me.TYPEDataGridViewTextBoxColumn.MinimumWidth = 6
        Me.TYPEDataGridViewTextBoxColumn.Name = "TYPEDataGridViewTextBoxColumn"
        Me.TYPEDataGridViewTextBoxColumn.Width = 125
        '
        'ORDERSBindingSource4
        '
        Me.ORDERSBindingSource4.DataMember = "ORDERS"
        Me.ORDERSBindingSource4.DataSource = Me.ORDERSDataSet
        '
        'ORDERSDataSet
        '
        Me.ORDERSDataSet.DataSetName = "ORDERSDataSet"
        Me.ORDERSDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(250, 28)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(349, 44)
        Me.ComboBox1.TabIndex = 7
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 78)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(679, 43)
        Me.ProgressBar1.TabIndex = 8
        '
        'TextBox1
        '
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Default_copy", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("MaxLength", My.MySettings.Default, "Max_Input_Length", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(647, 31)
        Me.TextBox1.MaxLength = My.MySettings.Default.Max_Input_Length
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(44, 41)
        Me.TextBox1.TabIndex = 9
        Me.TextBox1.Text = My.MySettings.Default.Default_copy
        '
        'ORDERSTableAdapter
        '
        Me.ORDERSTableAdapter.ClearBeforeFill = True
        '
        'ORDERSDataSetBindingSource
        '
        Me.ORDERSDataSetBindingSource.DataSource = Me.ORDERSDataSet
        Me.ORDERSDataSetBindingSource.Position = 0
        '
        'ORDERSDataSet1
        '
        Me.ORDERSDataSet1.DataSetName = "ORDERSDataSet1"
        Me.ORDERSDataSet1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'PRINTERSBindingSource
        '
        Me.PRINTERSBindingSource.DataMember = "PRINTERS"
        Me.PRINTERSBindingSource.DataSource = Me.ORDERSDataSet1
        '
        'PRINTERSTableAdapter
        '
        Me.PRINTERSTableAdapter.ClearBeforeFill = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(605, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 36)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "X"
        '
        'PrintDocument2
        '
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpzioniToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(704, 28)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OpzioniToolStripMenuItem
        '
        Me.OpzioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StampaLayoutToolStripMenuItem, Me.ConfermaAutomaticaToolStripMenuItem})
        Me.OpzioniToolStripMenuItem.Name = "OpzioniToolStripMenuItem"
        Me.OpzioniToolStripMenuItem.Size = New System.Drawing.Size(75, 24)
        Me.OpzioniToolStripMenuItem.Text = "Opzioni"
        '
        'StampaLayoutToolStripMenuItem
        '
        Me.StampaLayoutToolStripMenuItem.Name = "StampaLayoutToolStripMenuItem"
        Me.StampaLayoutToolStripMenuItem.Size = New System.Drawing.Size(236, 26)
        Me.StampaLayoutToolStripMenuItem.Text = "Stampa Layout"
        '
        'ConfermaAutomaticaToolStripMenuItem
        '
        Me.ConfermaAutomaticaToolStripMenuItem.CheckOnClick = True
        Me.ConfermaAutomaticaToolStripMenuItem.Name = "ConfermaAutomaticaToolStripMenuItem"
        Me.ConfermaAutomaticaToolStripMenuItem.Size = New System.Drawing.Size(236, 26)
        Me.ConfermaAutomaticaToolStripMenuItem.Text = "Conferma automatica"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(704, 599)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.DataGridView3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Bradero.com"
        CType(Me.ORDERSLINESBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ORDERSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ORDERSBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ORDERSBindingSource2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ORDERSBindingSource3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ORDERSBindingSource4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ORDERSDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ORDERSDataSetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ORDERSDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRINTERSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents ORDERSLINESBindingSource As BindingSource
    Friend WithEvents ORDERSBindingSource As BindingSource
    Friend WithEvents ORDERSBindingSource1 As BindingSource
    Friend WithEvents ORDERSBindingSource2 As BindingSource
    Friend WithEvents ORDERSBindingSource3 As BindingSource
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents ORDERSDataSet As ORDERSDataSet
    Friend WithEvents ORDERSBindingSource4 As BindingSource
    Friend WithEvents ORDERSTableAdapter As ORDERSDataSetTableAdapters.ORDERSTableAdapter
    Friend WithEvents IDDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents ORDERSDataSetBindingSource As BindingSource
    Friend WithEvents ORDERSDataSet1 As ORDERSDataSet1
    Friend WithEvents PRINTERSBindingSource As BindingSource
    Friend WithEvents PRINTERSTableAdapter As ORDERSDataSet1TableAdapters.PRINTERSTableAdapter
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents OpzioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StampaLayoutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ORDERIDDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents CLIENTDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents TOTALDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DATETIMEDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents TYPEDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ConfermaAutomaticaToolStripMenuItem As ToolStripMenuItem
End Class
