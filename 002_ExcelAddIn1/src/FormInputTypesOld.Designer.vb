<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormInputTypesOld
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
        Me.RadioButtonCallTransaction = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRFC = New System.Windows.Forms.RadioButton()
        Me.TextBoxTransactionCode = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxFunctionName = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelMissingFunctionName = New System.Windows.Forms.Label()
        Me.LabelMissingTransactionCode = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButtonCallTransaction
        '
        Me.RadioButtonCallTransaction.AutoSize = True
        Me.RadioButtonCallTransaction.Checked = True
        Me.RadioButtonCallTransaction.Location = New System.Drawing.Point(6, 19)
        Me.RadioButtonCallTransaction.Name = "RadioButtonCallTransaction"
        Me.RadioButtonCallTransaction.Size = New System.Drawing.Size(101, 17)
        Me.RadioButtonCallTransaction.TabIndex = 0
        Me.RadioButtonCallTransaction.TabStop = True
        Me.RadioButtonCallTransaction.Text = "Call Transaction"
        Me.RadioButtonCallTransaction.UseVisualStyleBackColor = True
        '
        'RadioButtonRFC
        '
        Me.RadioButtonRFC.AutoSize = True
        Me.RadioButtonRFC.Enabled = False
        Me.RadioButtonRFC.Location = New System.Drawing.Point(6, 80)
        Me.RadioButtonRFC.Name = "RadioButtonRFC"
        Me.RadioButtonRFC.Size = New System.Drawing.Size(126, 17)
        Me.RadioButtonRFC.TabIndex = 1
        Me.RadioButtonRFC.Text = "Remote Function Call"
        Me.RadioButtonRFC.UseVisualStyleBackColor = True
        Me.RadioButtonRFC.Visible = False
        '
        'TextBoxTransactionCode
        '
        Me.TextBoxTransactionCode.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxTransactionCode.Location = New System.Drawing.Point(107, 36)
        Me.TextBoxTransactionCode.Name = "TextBoxTransactionCode"
        Me.TextBoxTransactionCode.Size = New System.Drawing.Size(159, 20)
        Me.TextBoxTransactionCode.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Transaction Code:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(252, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Select method for data input to SAP"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(7, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Function name:"
        Me.Label3.Visible = False
        '
        'TextBoxFunctionName
        '
        Me.TextBoxFunctionName.Enabled = False
        Me.TextBoxFunctionName.Location = New System.Drawing.Point(93, 98)
        Me.TextBoxFunctionName.Name = "TextBoxFunctionName"
        Me.TextBoxFunctionName.Size = New System.Drawing.Size(173, 20)
        Me.TextBoxFunctionName.TabIndex = 5
        Me.TextBoxFunctionName.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelMissingFunctionName)
        Me.GroupBox1.Controls.Add(Me.LabelMissingTransactionCode)
        Me.GroupBox1.Controls.Add(Me.RadioButtonCallTransaction)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.RadioButtonRFC)
        Me.GroupBox1.Controls.Add(Me.TextBoxFunctionName)
        Me.GroupBox1.Controls.Add(Me.TextBoxTransactionCode)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(279, 133)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'LabelMissingFunctionName
        '
        Me.LabelMissingFunctionName.AutoSize = True
        Me.LabelMissingFunctionName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMissingFunctionName.ForeColor = System.Drawing.Color.Red
        Me.LabelMissingFunctionName.Location = New System.Drawing.Point(147, 120)
        Me.LabelMissingFunctionName.Name = "LabelMissingFunctionName"
        Me.LabelMissingFunctionName.Size = New System.Drawing.Size(66, 13)
        Me.LabelMissingFunctionName.TabIndex = 8
        Me.LabelMissingFunctionName.Text = "Missing data"
        Me.LabelMissingFunctionName.Visible = False
        '
        'LabelMissingTransactionCode
        '
        Me.LabelMissingTransactionCode.AutoSize = True
        Me.LabelMissingTransactionCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMissingTransactionCode.ForeColor = System.Drawing.Color.Red
        Me.LabelMissingTransactionCode.Location = New System.Drawing.Point(147, 59)
        Me.LabelMissingTransactionCode.Name = "LabelMissingTransactionCode"
        Me.LabelMissingTransactionCode.Size = New System.Drawing.Size(66, 13)
        Me.LabelMissingTransactionCode.TabIndex = 7
        Me.LabelMissingTransactionCode.Text = "Missing data"
        Me.LabelMissingTransactionCode.Visible = False
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(137, 177)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 8
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(218, 177)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 9
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'FormInputTypes
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(305, 212)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Name = "FormInputTypes"
        Me.Text = "FormInputTypes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RadioButtonCallTransaction As RadioButton
    Friend WithEvents RadioButtonRFC As RadioButton
    Friend WithEvents TextBoxTransactionCode As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxFunctionName As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents LabelMissingFunctionName As Label
    Friend WithEvents LabelMissingTransactionCode As Label
End Class
