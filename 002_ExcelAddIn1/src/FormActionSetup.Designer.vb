<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormActionSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ListBoxSteps = New System.Windows.Forms.ListBox()
        Me.ButtonAddBAPI = New System.Windows.Forms.Button()
        Me.ButtonAddTransaction = New System.Windows.Forms.Button()
        Me.ButtonAddIdoc = New System.Windows.Forms.Button()
        Me.ButtonAddTableRead = New System.Windows.Forms.Button()
        Me.ButtonAddQuery = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonEdit = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonMoveUp = New System.Windows.Forms.Button()
        Me.ButtonMoveDown = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListBoxSteps
        '
        Me.ListBoxSteps.FormattingEnabled = True
        Me.ListBoxSteps.Location = New System.Drawing.Point(252, 61)
        Me.ListBoxSteps.Name = "ListBoxSteps"
        Me.ListBoxSteps.Size = New System.Drawing.Size(194, 186)
        Me.ListBoxSteps.TabIndex = 0
        '
        'ButtonAddBAPI
        '
        Me.ButtonAddBAPI.Location = New System.Drawing.Point(28, 61)
        Me.ButtonAddBAPI.Name = "ButtonAddBAPI"
        Me.ButtonAddBAPI.Size = New System.Drawing.Size(159, 23)
        Me.ButtonAddBAPI.TabIndex = 1
        Me.ButtonAddBAPI.Text = "BAPI"
        Me.ButtonAddBAPI.UseVisualStyleBackColor = True
        '
        'ButtonAddTransaction
        '
        Me.ButtonAddTransaction.Location = New System.Drawing.Point(28, 90)
        Me.ButtonAddTransaction.Name = "ButtonAddTransaction"
        Me.ButtonAddTransaction.Size = New System.Drawing.Size(159, 23)
        Me.ButtonAddTransaction.TabIndex = 2
        Me.ButtonAddTransaction.Text = "Transaction"
        Me.ButtonAddTransaction.UseVisualStyleBackColor = True
        '
        'ButtonAddIdoc
        '
        Me.ButtonAddIdoc.Location = New System.Drawing.Point(28, 119)
        Me.ButtonAddIdoc.Name = "ButtonAddIdoc"
        Me.ButtonAddIdoc.Size = New System.Drawing.Size(159, 23)
        Me.ButtonAddIdoc.TabIndex = 3
        Me.ButtonAddIdoc.Text = "Idoc"
        Me.ButtonAddIdoc.UseVisualStyleBackColor = True
        '
        'ButtonAddTableRead
        '
        Me.ButtonAddTableRead.Location = New System.Drawing.Point(28, 148)
        Me.ButtonAddTableRead.Name = "ButtonAddTableRead"
        Me.ButtonAddTableRead.Size = New System.Drawing.Size(159, 23)
        Me.ButtonAddTableRead.TabIndex = 4
        Me.ButtonAddTableRead.Text = "Table Read"
        Me.ButtonAddTableRead.UseVisualStyleBackColor = True
        '
        'ButtonAddQuery
        '
        Me.ButtonAddQuery.Location = New System.Drawing.Point(28, 177)
        Me.ButtonAddQuery.Name = "ButtonAddQuery"
        Me.ButtonAddQuery.Size = New System.Drawing.Size(159, 23)
        Me.ButtonAddQuery.TabIndex = 5
        Me.ButtonAddQuery.Text = "Query Read"
        Me.ButtonAddQuery.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Add execution step"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(248, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 20)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Execution steps"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(465, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(162, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Action for selected step"
        '
        'ButtonEdit
        '
        Me.ButtonEdit.Location = New System.Drawing.Point(468, 85)
        Me.ButtonEdit.Name = "ButtonEdit"
        Me.ButtonEdit.Size = New System.Drawing.Size(75, 23)
        Me.ButtonEdit.TabIndex = 9
        Me.ButtonEdit.Text = "Edit"
        Me.ButtonEdit.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(468, 115)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDelete.TabIndex = 10
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Location = New System.Drawing.Point(467, 224)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSave.TabIndex = 11
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Location = New System.Drawing.Point(548, 224)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 12
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonMoveUp
        '
        Me.ButtonMoveUp.Location = New System.Drawing.Point(468, 142)
        Me.ButtonMoveUp.Name = "ButtonMoveUp"
        Me.ButtonMoveUp.Size = New System.Drawing.Size(75, 23)
        Me.ButtonMoveUp.TabIndex = 13
        Me.ButtonMoveUp.Text = "Move up"
        Me.ButtonMoveUp.UseVisualStyleBackColor = True
        '
        'ButtonMoveDown
        '
        Me.ButtonMoveDown.Location = New System.Drawing.Point(468, 172)
        Me.ButtonMoveDown.Name = "ButtonMoveDown"
        Me.ButtonMoveDown.Size = New System.Drawing.Size(75, 23)
        Me.ButtonMoveDown.TabIndex = 14
        Me.ButtonMoveDown.Text = "Move down"
        Me.ButtonMoveDown.UseVisualStyleBackColor = True
        '
        'FormActionSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 260)
        Me.Controls.Add(Me.ButtonMoveDown)
        Me.Controls.Add(Me.ButtonMoveUp)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonEdit)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonAddQuery)
        Me.Controls.Add(Me.ButtonAddTableRead)
        Me.Controls.Add(Me.ButtonAddIdoc)
        Me.Controls.Add(Me.ButtonAddTransaction)
        Me.Controls.Add(Me.ButtonAddBAPI)
        Me.Controls.Add(Me.ListBoxSteps)
        Me.Name = "FormActionSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Robo Transact Action setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBoxSteps As ListBox
    Friend WithEvents ButtonAddBAPI As Button
    Friend WithEvents ButtonAddTransaction As Button
    Friend WithEvents ButtonAddIdoc As Button
    Friend WithEvents ButtonAddTableRead As Button
    Friend WithEvents ButtonAddQuery As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ButtonEdit As Button
    Friend WithEvents ButtonDelete As Button
    Friend WithEvents ButtonSave As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonMoveUp As Button
    Friend WithEvents ButtonMoveDown As Button
End Class
