<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExecutionStepBAPISetup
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxBAPIName = New System.Windows.Forms.TextBox()
        Me.ButtonSearch = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageImport = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelDecimals = New System.Windows.Forms.Label()
        Me.LabelLength = New System.Windows.Forms.Label()
        Me.LabelDataType = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxFixedValue = New System.Windows.Forms.TextBox()
        Me.ComboBoxParameterName = New System.Windows.Forms.ComboBox()
        Me.ComboBoxDataFieldName = New System.Windows.Forms.ComboBox()
        Me.RadioButtonParameter = New System.Windows.Forms.RadioButton()
        Me.RadioButtonDataField = New System.Windows.Forms.RadioButton()
        Me.RadioButtonFixedValue = New System.Windows.Forms.RadioButton()
        Me.RadioButtonNotUsed = New System.Windows.Forms.RadioButton()
        Me.DataGridViewImportFields = New System.Windows.Forms.DataGridView()
        Me.ImportParameterFieldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportParameterFieldDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportParameterFieldActive = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewImports = New System.Windows.Forms.DataGridView()
        Me.ImportParameterName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportParameterDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportParameterDefaultValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportParameterIsOptional = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ImportParameterHasActiveField = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPageExports = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelDecimalsExportFields = New System.Windows.Forms.Label()
        Me.LabelLenghtExportField = New System.Windows.Forms.Label()
        Me.LabelDataTypeExportField = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboBoxDataToExcelField = New System.Windows.Forms.ComboBox()
        Me.RadioButtonToExcel = New System.Windows.Forms.RadioButton()
        Me.RadioButtonIgnore = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DataGridViewExportFields = New System.Windows.Forms.DataGridView()
        Me.DataGridViewExports = New System.Windows.Forms.DataGridView()
        Me.TabPageTables = New System.Windows.Forms.TabPage()
        Me.TabPageExceptions = New System.Windows.Forms.TabPage()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.TextBoxName = New System.Windows.Forms.TextBox()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.ButtonReload = New System.Windows.Forms.Button()
        Me.ExportParameterName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExportParameterDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExportParameterActive = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ExportParameterFieldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExportParameterFieldDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExportParameterFieldActive = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabControl1.SuspendLayout()
        Me.TabPageImport.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridViewImportFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewImports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageExports.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridViewExportFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewExports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "BAPI Name"
        '
        'TextBoxBAPIName
        '
        Me.TextBoxBAPIName.Location = New System.Drawing.Point(81, 10)
        Me.TextBoxBAPIName.Name = "TextBoxBAPIName"
        Me.TextBoxBAPIName.Size = New System.Drawing.Size(215, 20)
        Me.TextBoxBAPIName.TabIndex = 1
        '
        'ButtonSearch
        '
        Me.ButtonSearch.Location = New System.Drawing.Point(302, 7)
        Me.ButtonSearch.Name = "ButtonSearch"
        Me.ButtonSearch.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSearch.TabIndex = 2
        Me.ButtonSearch.Text = "Search SAP"
        Me.ButtonSearch.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPageImport)
        Me.TabControl1.Controls.Add(Me.TabPageExports)
        Me.TabControl1.Controls.Add(Me.TabPageTables)
        Me.TabControl1.Controls.Add(Me.TabPageExceptions)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(12, 50)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1408, 567)
        Me.TabControl1.TabIndex = 3
        Me.TabControl1.Visible = False
        '
        'TabPageImport
        '
        Me.TabPageImport.Controls.Add(Me.Label2)
        Me.TabPageImport.Controls.Add(Me.GroupBox1)
        Me.TabPageImport.Controls.Add(Me.DataGridViewImportFields)
        Me.TabPageImport.Controls.Add(Me.DataGridViewImports)
        Me.TabPageImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabPageImport.Location = New System.Drawing.Point(4, 29)
        Me.TabPageImport.Name = "TabPageImport"
        Me.TabPageImport.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageImport.Size = New System.Drawing.Size(1400, 534)
        Me.TabPageImport.TabIndex = 0
        Me.TabPageImport.Text = "  Imports (Data to SAP)  "
        Me.TabPageImport.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(820, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(301, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Fields for selected Import parameter"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.LabelDecimals)
        Me.GroupBox1.Controls.Add(Me.LabelLength)
        Me.GroupBox1.Controls.Add(Me.LabelDataType)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBoxFixedValue)
        Me.GroupBox1.Controls.Add(Me.ComboBoxParameterName)
        Me.GroupBox1.Controls.Add(Me.ComboBoxDataFieldName)
        Me.GroupBox1.Controls.Add(Me.RadioButtonParameter)
        Me.GroupBox1.Controls.Add(Me.RadioButtonDataField)
        Me.GroupBox1.Controls.Add(Me.RadioButtonFixedValue)
        Me.GroupBox1.Controls.Add(Me.RadioButtonNotUsed)
        Me.GroupBox1.Location = New System.Drawing.Point(765, 407)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(629, 123)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Field options"
        '
        'LabelDecimals
        '
        Me.LabelDecimals.AutoSize = True
        Me.LabelDecimals.Location = New System.Drawing.Point(503, 72)
        Me.LabelDecimals.Name = "LabelDecimals"
        Me.LabelDecimals.Size = New System.Drawing.Size(13, 13)
        Me.LabelDecimals.TabIndex = 11
        Me.LabelDecimals.Text = "3"
        '
        'LabelLength
        '
        Me.LabelLength.AutoSize = True
        Me.LabelLength.Location = New System.Drawing.Point(503, 49)
        Me.LabelLength.Name = "LabelLength"
        Me.LabelLength.Size = New System.Drawing.Size(19, 13)
        Me.LabelLength.TabIndex = 10
        Me.LabelLength.Text = "18"
        '
        'LabelDataType
        '
        Me.LabelDataType.AutoSize = True
        Me.LabelDataType.Location = New System.Drawing.Point(503, 24)
        Me.LabelDataType.Name = "LabelDataType"
        Me.LabelDataType.Size = New System.Drawing.Size(37, 13)
        Me.LabelDataType.TabIndex = 9
        Me.LabelDataType.Text = "CHAR"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(432, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Decimals:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(432, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Length:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(432, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Data type:"
        '
        'TextBoxFixedValue
        '
        Me.TextBoxFixedValue.Enabled = False
        Me.TextBoxFixedValue.Location = New System.Drawing.Point(177, 41)
        Me.TextBoxFixedValue.Name = "TextBoxFixedValue"
        Me.TextBoxFixedValue.Size = New System.Drawing.Size(179, 20)
        Me.TextBoxFixedValue.TabIndex = 5
        '
        'ComboBoxParameterName
        '
        Me.ComboBoxParameterName.Enabled = False
        Me.ComboBoxParameterName.FormattingEnabled = True
        Me.ComboBoxParameterName.Location = New System.Drawing.Point(177, 92)
        Me.ComboBoxParameterName.Name = "ComboBoxParameterName"
        Me.ComboBoxParameterName.Size = New System.Drawing.Size(179, 21)
        Me.ComboBoxParameterName.TabIndex = 4
        '
        'ComboBoxDataFieldName
        '
        Me.ComboBoxDataFieldName.Enabled = False
        Me.ComboBoxDataFieldName.FormattingEnabled = True
        Me.ComboBoxDataFieldName.Location = New System.Drawing.Point(177, 67)
        Me.ComboBoxDataFieldName.Name = "ComboBoxDataFieldName"
        Me.ComboBoxDataFieldName.Size = New System.Drawing.Size(179, 21)
        Me.ComboBoxDataFieldName.TabIndex = 3
        '
        'RadioButtonParameter
        '
        Me.RadioButtonParameter.AutoSize = True
        Me.RadioButtonParameter.Location = New System.Drawing.Point(7, 92)
        Me.RadioButtonParameter.Name = "RadioButtonParameter"
        Me.RadioButtonParameter.Size = New System.Drawing.Size(158, 17)
        Me.RadioButtonParameter.TabIndex = 3
        Me.RadioButtonParameter.TabStop = True
        Me.RadioButtonParameter.Text = "Parameter from Start Screen"
        Me.RadioButtonParameter.UseVisualStyleBackColor = True
        '
        'RadioButtonDataField
        '
        Me.RadioButtonDataField.AutoSize = True
        Me.RadioButtonDataField.Location = New System.Drawing.Point(7, 68)
        Me.RadioButtonDataField.Name = "RadioButtonDataField"
        Me.RadioButtonDataField.Size = New System.Drawing.Size(100, 17)
        Me.RadioButtonDataField.TabIndex = 2
        Me.RadioButtonDataField.TabStop = True
        Me.RadioButtonDataField.Text = "Data from Excel"
        Me.RadioButtonDataField.UseVisualStyleBackColor = True
        '
        'RadioButtonFixedValue
        '
        Me.RadioButtonFixedValue.AutoSize = True
        Me.RadioButtonFixedValue.Location = New System.Drawing.Point(7, 44)
        Me.RadioButtonFixedValue.Name = "RadioButtonFixedValue"
        Me.RadioButtonFixedValue.Size = New System.Drawing.Size(79, 17)
        Me.RadioButtonFixedValue.TabIndex = 1
        Me.RadioButtonFixedValue.TabStop = True
        Me.RadioButtonFixedValue.Text = "Fixed value"
        Me.RadioButtonFixedValue.UseVisualStyleBackColor = True
        '
        'RadioButtonNotUsed
        '
        Me.RadioButtonNotUsed.AutoSize = True
        Me.RadioButtonNotUsed.Location = New System.Drawing.Point(7, 20)
        Me.RadioButtonNotUsed.Name = "RadioButtonNotUsed"
        Me.RadioButtonNotUsed.Size = New System.Drawing.Size(108, 17)
        Me.RadioButtonNotUsed.TabIndex = 0
        Me.RadioButtonNotUsed.TabStop = True
        Me.RadioButtonNotUsed.Text = "Empty / Not used"
        Me.RadioButtonNotUsed.UseVisualStyleBackColor = True
        '
        'DataGridViewImportFields
        '
        Me.DataGridViewImportFields.AllowUserToAddRows = False
        Me.DataGridViewImportFields.AllowUserToDeleteRows = False
        Me.DataGridViewImportFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewImportFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewImportFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ImportParameterFieldName, Me.ImportParameterFieldDescription, Me.ImportParameterFieldActive})
        Me.DataGridViewImportFields.Location = New System.Drawing.Point(765, 38)
        Me.DataGridViewImportFields.MultiSelect = False
        Me.DataGridViewImportFields.Name = "DataGridViewImportFields"
        Me.DataGridViewImportFields.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewImportFields.Size = New System.Drawing.Size(631, 361)
        Me.DataGridViewImportFields.TabIndex = 1
        '
        'ImportParameterFieldName
        '
        Me.ImportParameterFieldName.DataPropertyName = "Name"
        Me.ImportParameterFieldName.HeaderText = "Name"
        Me.ImportParameterFieldName.Name = "ImportParameterFieldName"
        Me.ImportParameterFieldName.ReadOnly = True
        Me.ImportParameterFieldName.Width = 215
        '
        'ImportParameterFieldDescription
        '
        Me.ImportParameterFieldDescription.DataPropertyName = "Description"
        Me.ImportParameterFieldDescription.HeaderText = "Description"
        Me.ImportParameterFieldDescription.Name = "ImportParameterFieldDescription"
        Me.ImportParameterFieldDescription.ReadOnly = True
        Me.ImportParameterFieldDescription.Width = 300
        '
        'ImportParameterFieldActive
        '
        Me.ImportParameterFieldActive.DataPropertyName = "Included"
        Me.ImportParameterFieldActive.HeaderText = "Active"
        Me.ImportParameterFieldActive.Name = "ImportParameterFieldActive"
        Me.ImportParameterFieldActive.ReadOnly = True
        Me.ImportParameterFieldActive.Width = 50
        '
        'DataGridViewImports
        '
        Me.DataGridViewImports.AllowUserToAddRows = False
        Me.DataGridViewImports.AllowUserToDeleteRows = False
        Me.DataGridViewImports.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewImports.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewImports.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ImportParameterName, Me.ImportParameterDescription, Me.ImportParameterDefaultValue, Me.ImportParameterIsOptional, Me.ImportParameterHasActiveField})
        Me.DataGridViewImports.Location = New System.Drawing.Point(4, 7)
        Me.DataGridViewImports.MultiSelect = False
        Me.DataGridViewImports.Name = "DataGridViewImports"
        Me.DataGridViewImports.ReadOnly = True
        Me.DataGridViewImports.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewImports.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewImports.Size = New System.Drawing.Size(755, 521)
        Me.DataGridViewImports.TabIndex = 0
        '
        'ImportParameterName
        '
        Me.ImportParameterName.DataPropertyName = "Name"
        Me.ImportParameterName.HeaderText = "Name"
        Me.ImportParameterName.Name = "ImportParameterName"
        Me.ImportParameterName.ReadOnly = True
        Me.ImportParameterName.Width = 215
        '
        'ImportParameterDescription
        '
        Me.ImportParameterDescription.DataPropertyName = "Description"
        Me.ImportParameterDescription.HeaderText = "Description"
        Me.ImportParameterDescription.Name = "ImportParameterDescription"
        Me.ImportParameterDescription.ReadOnly = True
        Me.ImportParameterDescription.Width = 275
        '
        'ImportParameterDefaultValue
        '
        Me.ImportParameterDefaultValue.DataPropertyName = "DefaultValue"
        Me.ImportParameterDefaultValue.HeaderText = "Default value"
        Me.ImportParameterDefaultValue.Name = "ImportParameterDefaultValue"
        Me.ImportParameterDefaultValue.ReadOnly = True
        '
        'ImportParameterIsOptional
        '
        Me.ImportParameterIsOptional.DataPropertyName = "IsOptional"
        Me.ImportParameterIsOptional.HeaderText = "Optional"
        Me.ImportParameterIsOptional.Name = "ImportParameterIsOptional"
        Me.ImportParameterIsOptional.ReadOnly = True
        Me.ImportParameterIsOptional.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ImportParameterIsOptional.Width = 50
        '
        'ImportParameterHasActiveField
        '
        Me.ImportParameterHasActiveField.DataPropertyName = "HasActiveField"
        Me.ImportParameterHasActiveField.HeaderText = "Active"
        Me.ImportParameterHasActiveField.Name = "ImportParameterHasActiveField"
        Me.ImportParameterHasActiveField.ReadOnly = True
        Me.ImportParameterHasActiveField.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ImportParameterHasActiveField.Width = 50
        '
        'TabPageExports
        '
        Me.TabPageExports.Controls.Add(Me.GroupBox2)
        Me.TabPageExports.Controls.Add(Me.Label6)
        Me.TabPageExports.Controls.Add(Me.DataGridViewExportFields)
        Me.TabPageExports.Controls.Add(Me.DataGridViewExports)
        Me.TabPageExports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPageExports.Location = New System.Drawing.Point(4, 29)
        Me.TabPageExports.Name = "TabPageExports"
        Me.TabPageExports.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageExports.Size = New System.Drawing.Size(1400, 534)
        Me.TabPageExports.TabIndex = 1
        Me.TabPageExports.Text = "  Exports (Data returned from SAP)  "
        Me.TabPageExports.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LabelDecimalsExportFields)
        Me.GroupBox2.Controls.Add(Me.LabelLenghtExportField)
        Me.GroupBox2.Controls.Add(Me.LabelDataTypeExportField)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.ComboBoxDataToExcelField)
        Me.GroupBox2.Controls.Add(Me.RadioButtonToExcel)
        Me.GroupBox2.Controls.Add(Me.RadioButtonIgnore)
        Me.GroupBox2.Location = New System.Drawing.Point(628, 428)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(630, 100)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Field options"
        '
        'LabelDecimalsExportFields
        '
        Me.LabelDecimalsExportFields.AutoSize = True
        Me.LabelDecimalsExportFields.Location = New System.Drawing.Point(536, 68)
        Me.LabelDecimalsExportFields.Name = "LabelDecimalsExportFields"
        Me.LabelDecimalsExportFields.Size = New System.Drawing.Size(13, 13)
        Me.LabelDecimalsExportFields.TabIndex = 17
        Me.LabelDecimalsExportFields.Text = "3"
        '
        'LabelLenghtExportField
        '
        Me.LabelLenghtExportField.AutoSize = True
        Me.LabelLenghtExportField.Location = New System.Drawing.Point(536, 45)
        Me.LabelLenghtExportField.Name = "LabelLenghtExportField"
        Me.LabelLenghtExportField.Size = New System.Drawing.Size(19, 13)
        Me.LabelLenghtExportField.TabIndex = 16
        Me.LabelLenghtExportField.Text = "18"
        '
        'LabelDataTypeExportField
        '
        Me.LabelDataTypeExportField.AutoSize = True
        Me.LabelDataTypeExportField.Location = New System.Drawing.Point(536, 20)
        Me.LabelDataTypeExportField.Name = "LabelDataTypeExportField"
        Me.LabelDataTypeExportField.Size = New System.Drawing.Size(37, 13)
        Me.LabelDataTypeExportField.TabIndex = 15
        Me.LabelDataTypeExportField.Text = "CHAR"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(465, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Decimals:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(465, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Length:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(465, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Data type:"
        '
        'ComboBoxDataToExcelField
        '
        Me.ComboBoxDataToExcelField.FormattingEnabled = True
        Me.ComboBoxDataToExcelField.Location = New System.Drawing.Point(133, 40)
        Me.ComboBoxDataToExcelField.Name = "ComboBoxDataToExcelField"
        Me.ComboBoxDataToExcelField.Size = New System.Drawing.Size(173, 21)
        Me.ComboBoxDataToExcelField.TabIndex = 2
        '
        'RadioButtonToExcel
        '
        Me.RadioButtonToExcel.AutoSize = True
        Me.RadioButtonToExcel.Location = New System.Drawing.Point(7, 44)
        Me.RadioButtonToExcel.Name = "RadioButtonToExcel"
        Me.RadioButtonToExcel.Size = New System.Drawing.Size(89, 17)
        Me.RadioButtonToExcel.TabIndex = 1
        Me.RadioButtonToExcel.TabStop = True
        Me.RadioButtonToExcel.Text = "Data to Excel"
        Me.RadioButtonToExcel.UseVisualStyleBackColor = True
        '
        'RadioButtonIgnore
        '
        Me.RadioButtonIgnore.AutoSize = True
        Me.RadioButtonIgnore.Location = New System.Drawing.Point(7, 20)
        Me.RadioButtonIgnore.Name = "RadioButtonIgnore"
        Me.RadioButtonIgnore.Size = New System.Drawing.Size(109, 17)
        Me.RadioButtonIgnore.TabIndex = 0
        Me.RadioButtonIgnore.TabStop = True
        Me.RadioButtonIgnore.Text = "Ignore / Not used"
        Me.RadioButtonIgnore.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(686, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(301, 20)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Fields for selected Export parameter"
        '
        'DataGridViewExportFields
        '
        Me.DataGridViewExportFields.AllowUserToAddRows = False
        Me.DataGridViewExportFields.AllowUserToDeleteRows = False
        Me.DataGridViewExportFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewExportFields.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewExportFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewExportFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ExportParameterFieldName, Me.ExportParameterFieldDescription, Me.ExportParameterFieldActive})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewExportFields.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewExportFields.Location = New System.Drawing.Point(628, 40)
        Me.DataGridViewExportFields.Name = "DataGridViewExportFields"
        Me.DataGridViewExportFields.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewExportFields.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewExportFields.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewExportFields.Size = New System.Drawing.Size(630, 382)
        Me.DataGridViewExportFields.TabIndex = 1
        '
        'DataGridViewExports
        '
        Me.DataGridViewExports.AllowUserToAddRows = False
        Me.DataGridViewExports.AllowUserToDeleteRows = False
        Me.DataGridViewExports.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewExports.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewExports.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewExports.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ExportParameterName, Me.ExportParameterDescription, Me.ExportParameterActive})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewExports.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewExports.Location = New System.Drawing.Point(7, 7)
        Me.DataGridViewExports.Name = "DataGridViewExports"
        Me.DataGridViewExports.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewExports.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewExports.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewExports.Size = New System.Drawing.Size(614, 521)
        Me.DataGridViewExports.TabIndex = 0
        '
        'TabPageTables
        '
        Me.TabPageTables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabPageTables.Location = New System.Drawing.Point(4, 29)
        Me.TabPageTables.Name = "TabPageTables"
        Me.TabPageTables.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTables.Size = New System.Drawing.Size(1400, 534)
        Me.TabPageTables.TabIndex = 2
        Me.TabPageTables.Text = "  Tables (Both ways)  "
        Me.TabPageTables.UseVisualStyleBackColor = True
        '
        'TabPageExceptions
        '
        Me.TabPageExceptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabPageExceptions.Location = New System.Drawing.Point(4, 29)
        Me.TabPageExceptions.Name = "TabPageExceptions"
        Me.TabPageExceptions.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageExceptions.Size = New System.Drawing.Size(1400, 534)
        Me.TabPageExceptions.TabIndex = 3
        Me.TabPageExceptions.Text = "  Exceptions  "
        Me.TabPageExceptions.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Location = New System.Drawing.Point(1346, 623)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(1265, 623)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.Location = New System.Drawing.Point(810, 10)
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.Size = New System.Drawing.Size(307, 20)
        Me.TextBoxDescription.TabIndex = 6
        Me.TextBoxDescription.Visible = False
        '
        'LabelDescription
        '
        Me.LabelDescription.AutoSize = True
        Me.LabelDescription.Location = New System.Drawing.Point(744, 13)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(60, 13)
        Me.LabelDescription.TabIndex = 7
        Me.LabelDescription.Text = "Description"
        Me.LabelDescription.Visible = False
        '
        'TextBoxName
        '
        Me.TextBoxName.Location = New System.Drawing.Point(473, 10)
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.Size = New System.Drawing.Size(225, 20)
        Me.TextBoxName.TabIndex = 8
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(396, 13)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(72, 13)
        Me.LabelName.TabIndex = 9
        Me.LabelName.Text = "Display Name"
        '
        'ButtonReload
        '
        Me.ButtonReload.Location = New System.Drawing.Point(1255, 21)
        Me.ButtonReload.Name = "ButtonReload"
        Me.ButtonReload.Size = New System.Drawing.Size(161, 23)
        Me.ButtonReload.TabIndex = 10
        Me.ButtonReload.Text = "Reload definition from SAP"
        Me.ButtonReload.UseVisualStyleBackColor = True
        '
        'ExportParameterName
        '
        Me.ExportParameterName.DataPropertyName = "Name"
        Me.ExportParameterName.HeaderText = "Name"
        Me.ExportParameterName.Name = "ExportParameterName"
        Me.ExportParameterName.ReadOnly = True
        Me.ExportParameterName.Width = 215
        '
        'ExportParameterDescription
        '
        Me.ExportParameterDescription.DataPropertyName = "Description"
        Me.ExportParameterDescription.HeaderText = "Description"
        Me.ExportParameterDescription.Name = "ExportParameterDescription"
        Me.ExportParameterDescription.ReadOnly = True
        Me.ExportParameterDescription.Width = 285
        '
        'ExportParameterActive
        '
        Me.ExportParameterActive.DataPropertyName = "HasActiveField"
        Me.ExportParameterActive.HeaderText = "Active"
        Me.ExportParameterActive.Name = "ExportParameterActive"
        Me.ExportParameterActive.ReadOnly = True
        Me.ExportParameterActive.Width = 50
        '
        'ExportParameterFieldName
        '
        Me.ExportParameterFieldName.DataPropertyName = "Name"
        Me.ExportParameterFieldName.HeaderText = "Name"
        Me.ExportParameterFieldName.Name = "ExportParameterFieldName"
        Me.ExportParameterFieldName.ReadOnly = True
        Me.ExportParameterFieldName.Width = 215
        '
        'ExportParameterFieldDescription
        '
        Me.ExportParameterFieldDescription.DataPropertyName = "Description"
        Me.ExportParameterFieldDescription.HeaderText = "Description"
        Me.ExportParameterFieldDescription.Name = "ExportParameterFieldDescription"
        Me.ExportParameterFieldDescription.ReadOnly = True
        Me.ExportParameterFieldDescription.Width = 300
        '
        'ExportParameterFieldActive
        '
        Me.ExportParameterFieldActive.DataPropertyName = "Included"
        Me.ExportParameterFieldActive.HeaderText = "Active"
        Me.ExportParameterFieldActive.Name = "ExportParameterFieldActive"
        Me.ExportParameterFieldActive.ReadOnly = True
        Me.ExportParameterFieldActive.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ExportParameterFieldActive.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ExportParameterFieldActive.Width = 50
        '
        'FormExecutionStepBAPISetup
        '
        Me.AcceptButton = Me.ButtonSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1433, 658)
        Me.Controls.Add(Me.ButtonReload)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.TextBoxName)
        Me.Controls.Add(Me.LabelDescription)
        Me.Controls.Add(Me.TextBoxDescription)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ButtonSearch)
        Me.Controls.Add(Me.TextBoxBAPIName)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FormExecutionStepBAPISetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormExecutionStepBAPISetup"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageImport.ResumeLayout(False)
        Me.TabPageImport.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridViewImportFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewImports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageExports.ResumeLayout(False)
        Me.TabPageExports.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridViewExportFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewExports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxBAPIName As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSearch As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageImport As System.Windows.Forms.TabPage
    Friend WithEvents TabPageExports As System.Windows.Forms.TabPage
    Friend WithEvents TabPageTables As System.Windows.Forms.TabPage
    Friend WithEvents TabPageExceptions As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewImports As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewImportFields As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxFixedValue As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxParameterName As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxDataFieldName As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonParameter As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDataField As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFixedValue As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonNotUsed As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelDecimals As System.Windows.Forms.Label
    Friend WithEvents LabelLength As System.Windows.Forms.Label
    Friend WithEvents LabelDataType As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents TextBoxName As System.Windows.Forms.TextBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents ButtonReload As System.Windows.Forms.Button
    Friend WithEvents ImportParameterFieldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportParameterFieldDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportParameterFieldActive As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ImportParameterName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportParameterDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportParameterDefaultValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportParameterIsOptional As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ImportParameterHasActiveField As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewExportFields As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewExports As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelDecimalsExportFields As System.Windows.Forms.Label
    Friend WithEvents LabelLenghtExportField As System.Windows.Forms.Label
    Friend WithEvents LabelDataTypeExportField As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxDataToExcelField As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonToExcel As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonIgnore As System.Windows.Forms.RadioButton
    Friend WithEvents ExportParameterName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExportParameterDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExportParameterActive As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ExportParameterFieldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExportParameterFieldDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExportParameterFieldActive As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
