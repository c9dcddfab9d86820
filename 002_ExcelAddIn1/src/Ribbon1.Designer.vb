<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.TabRobo = Me.Factory.CreateRibbonTab
        Me.GroupGeneral = Me.Factory.CreateRibbonGroup
        Me.ButtonRecord = Me.Factory.CreateRibbonButton
        Me.ButtonCreateNew = Me.Factory.CreateRibbonButton
        Me.ButtonSetup = Me.Factory.CreateRibbonButton
        Me.GroupEasyUpload = Me.Factory.CreateRibbonGroup
        Me.ButtonRun = Me.Factory.CreateRibbonButton
        Me.CheckBoxNormal = Me.Factory.CreateRibbonCheckBox
        Me.CheckBoxStopOnError = Me.Factory.CreateRibbonCheckBox
        Me.CheckBoxShowAllScreens = Me.Factory.CreateRibbonCheckBox
        Me.Separator1 = Me.Factory.CreateRibbonSeparator
        Me.ButtonEditRecording = Me.Factory.CreateRibbonButton
        Me.ButtonEditMessages = Me.Factory.CreateRibbonButton
        Me.ButtonRegen = Me.Factory.CreateRibbonButton
        Me.GroupRFC = Me.Factory.CreateRibbonGroup
        Me.ButtonExecuteRFC = Me.Factory.CreateRibbonButton
        Me.ButtonEditFunction = Me.Factory.CreateRibbonButton
        Me.GroupOldTemplate = Me.Factory.CreateRibbonGroup
        Me.ButtonConvert = Me.Factory.CreateRibbonButton
        Me.GroupFullFunction = Me.Factory.CreateRibbonGroup
        Me.ButtonEditDef = Me.Factory.CreateRibbonButton
        Me.Tab1.SuspendLayout()
        Me.TabRobo.SuspendLayout()
        Me.GroupGeneral.SuspendLayout()
        Me.GroupEasyUpload.SuspendLayout()
        Me.GroupRFC.SuspendLayout()
        Me.GroupOldTemplate.SuspendLayout()
        Me.GroupFullFunction.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.Groups.Add(Me.Group1)
        Me.Tab1.Label = "TabAddIns"
        Me.Tab1.Name = "Tab1"
        '
        'Group1
        '
        Me.Group1.Label = "Group1"
        Me.Group1.Name = "Group1"
        '
        'TabRobo
        '
        Me.TabRobo.Groups.Add(Me.GroupGeneral)
        Me.TabRobo.Groups.Add(Me.GroupEasyUpload)
        Me.TabRobo.Groups.Add(Me.GroupRFC)
        Me.TabRobo.Groups.Add(Me.GroupOldTemplate)
        Me.TabRobo.Groups.Add(Me.GroupFullFunction)
        Me.TabRobo.Label = "Robo"
        Me.TabRobo.Name = "TabRobo"
        '
        'GroupGeneral
        '
        Me.GroupGeneral.Items.Add(Me.ButtonRecord)
        Me.GroupGeneral.Items.Add(Me.ButtonCreateNew)
        Me.GroupGeneral.Items.Add(Me.ButtonSetup)
        Me.GroupGeneral.Name = "GroupGeneral"
        '
        'ButtonRecord
        '
        Me.ButtonRecord.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonRecord.Image = My.Resources.Resources.g7118
        Me.ButtonRecord.Label = "Create new upload template"
        Me.ButtonRecord.Name = "ButtonRecord"
        Me.ButtonRecord.ShowImage = True
        '
        'ButtonCreateNew
        '
        Me.ButtonCreateNew.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonCreateNew.Enabled = False
        Me.ButtonCreateNew.Image = My.Resources.Resources.g7118
        Me.ButtonCreateNew.Label = "New Functionality"
        Me.ButtonCreateNew.Name = "ButtonCreateNew"
        Me.ButtonCreateNew.ShowImage = True
        Me.ButtonCreateNew.Visible = False
        '
        'ButtonSetup
        '
        Me.ButtonSetup.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonSetup.Image = My.Resources.Resources.g7200
        Me.ButtonSetup.Label = "Settings"
        Me.ButtonSetup.Name = "ButtonSetup"
        Me.ButtonSetup.ShowImage = True
        '
        'GroupEasyUpload
        '
        Me.GroupEasyUpload.Items.Add(Me.ButtonRun)
        Me.GroupEasyUpload.Items.Add(Me.CheckBoxNormal)
        Me.GroupEasyUpload.Items.Add(Me.CheckBoxStopOnError)
        Me.GroupEasyUpload.Items.Add(Me.CheckBoxShowAllScreens)
        Me.GroupEasyUpload.Items.Add(Me.Separator1)
        Me.GroupEasyUpload.Items.Add(Me.ButtonEditRecording)
        Me.GroupEasyUpload.Items.Add(Me.ButtonEditMessages)
        Me.GroupEasyUpload.Items.Add(Me.ButtonRegen)
        Me.GroupEasyUpload.Label = "Call transaction in SAP"
        Me.GroupEasyUpload.Name = "GroupEasyUpload"
        Me.GroupEasyUpload.Visible = False
        '
        'ButtonRun
        '
        Me.ButtonRun.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonRun.Image = My.Resources.Resources.g7291
        Me.ButtonRun.Label = "Upload selection"
        Me.ButtonRun.Name = "ButtonRun"
        Me.ButtonRun.ShowImage = True
        '
        'CheckBoxNormal
        '
        Me.CheckBoxNormal.Checked = True
        Me.CheckBoxNormal.Label = "Normal"
        Me.CheckBoxNormal.Name = "CheckBoxNormal"
        '
        'CheckBoxStopOnError
        '
        Me.CheckBoxStopOnError.Label = "Stop on error"
        Me.CheckBoxStopOnError.Name = "CheckBoxStopOnError"
        '
        'CheckBoxShowAllScreens
        '
        Me.CheckBoxShowAllScreens.Label = "Show all screens"
        Me.CheckBoxShowAllScreens.Name = "CheckBoxShowAllScreens"
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        '
        'ButtonEditRecording
        '
        Me.ButtonEditRecording.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonEditRecording.Image = My.Resources.Resources.g7448
        Me.ButtonEditRecording.Label = "Edit Recording"
        Me.ButtonEditRecording.Name = "ButtonEditRecording"
        Me.ButtonEditRecording.ShowImage = True
        '
        'ButtonEditMessages
        '
        Me.ButtonEditMessages.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonEditMessages.Image = My.Resources.Resources.g7414
        Me.ButtonEditMessages.Label = "Edit Messages"
        Me.ButtonEditMessages.Name = "ButtonEditMessages"
        Me.ButtonEditMessages.ShowImage = True
        '
        'ButtonRegen
        '
        Me.ButtonRegen.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonRegen.Image = My.Resources.Resources.g7376
        Me.ButtonRegen.Label = "Regenerate Data Sheet"
        Me.ButtonRegen.Name = "ButtonRegen"
        Me.ButtonRegen.ShowImage = True
        '
        'GroupRFC
        '
        Me.GroupRFC.Items.Add(Me.ButtonExecuteRFC)
        Me.GroupRFC.Items.Add(Me.ButtonEditFunction)
        Me.GroupRFC.Label = "RFC to SAP"
        Me.GroupRFC.Name = "GroupRFC"
        Me.GroupRFC.Visible = False
        '
        'ButtonExecuteRFC
        '
        Me.ButtonExecuteRFC.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonExecuteRFC.Image = My.Resources.Resources.g7291
        Me.ButtonExecuteRFC.Label = "Upload selection"
        Me.ButtonExecuteRFC.Name = "ButtonExecuteRFC"
        Me.ButtonExecuteRFC.ShowImage = True
        '
        'ButtonEditFunction
        '
        Me.ButtonEditFunction.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonEditFunction.Image = My.Resources.Resources.g7448
        Me.ButtonEditFunction.Label = "Edit"
        Me.ButtonEditFunction.Name = "ButtonEditFunction"
        Me.ButtonEditFunction.ShowImage = True
        '
        'GroupOldTemplate
        '
        Me.GroupOldTemplate.Items.Add(Me.ButtonConvert)
        Me.GroupOldTemplate.Label = "Old Template"
        Me.GroupOldTemplate.Name = "GroupOldTemplate"
        Me.GroupOldTemplate.Visible = False
        '
        'ButtonConvert
        '
        Me.ButtonConvert.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonConvert.Image = My.Resources.Resources.g7585
        Me.ButtonConvert.Label = "Convert to RoboTransact Template"
        Me.ButtonConvert.Name = "ButtonConvert"
        Me.ButtonConvert.ShowImage = True
        '
        'GroupFullFunction
        '
        Me.GroupFullFunction.Items.Add(Me.ButtonEditDef)
        Me.GroupFullFunction.Label = "SAP upload"
        Me.GroupFullFunction.Name = "GroupFullFunction"
        Me.GroupFullFunction.Visible = False
        '
        'ButtonEditDef
        '
        Me.ButtonEditDef.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonEditDef.Image = My.Resources.Resources.g7448
        Me.ButtonEditDef.Label = "Edit Definition"
        Me.ButtonEditDef.Name = "ButtonEditDef"
        Me.ButtonEditDef.ShowImage = True
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.Tab1)
        Me.Tabs.Add(Me.TabRobo)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.TabRobo.ResumeLayout(False)
        Me.TabRobo.PerformLayout()
        Me.GroupGeneral.ResumeLayout(False)
        Me.GroupGeneral.PerformLayout()
        Me.GroupEasyUpload.ResumeLayout(False)
        Me.GroupEasyUpload.PerformLayout()
        Me.GroupRFC.ResumeLayout(False)
        Me.GroupRFC.PerformLayout()
        Me.GroupOldTemplate.ResumeLayout(False)
        Me.GroupOldTemplate.PerformLayout()
        Me.GroupFullFunction.ResumeLayout(False)
        Me.GroupFullFunction.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents TabRobo As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents GroupGeneral As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonRecord As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GroupEasyUpload As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonEditRecording As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonRegen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonRun As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator1 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents ButtonEditMessages As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents CheckBoxNormal As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents CheckBoxStopOnError As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents CheckBoxShowAllScreens As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents ButtonSetup As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GroupRFC As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonExecuteRFC As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GroupOldTemplate As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonConvert As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonEditFunction As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GroupFullFunction As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonCreateNew As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonEditDef As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
