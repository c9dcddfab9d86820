Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports System.Collections.Generic
Imports Microsoft.Office.Tools.Excel

Public Class Ribbon1

    Shared RibbonBar As IRibbonUI
    Private Sub Ribbon1_Load(ByVal sender As Object, ByVal e As RibbonUIEventArgs) Handles MyBase.Load

    End Sub
    Private Sub ButtonRecord_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonRecord.Click
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        RunLicenseCheck()
        Dim frm As New FormInputTypes
        frm.ShowDialog()
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    ''' <summary>
    ''' Looks up the handler that the add-in keeps for the active workbook in
    ''' WorkbooksCallTransaction and opens its recording editor; any error, including a workbook
    ''' with no handler there, ends up in the message box, and the Finally block always releases the
    ''' workbook reference and restores the cursor.
    ''' </summary>
    Private Sub ButtonEditRecording_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonEditRecording.Click
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        Dim wb As Excel.Workbook = Nothing
        RunLicenseCheck()
        Try
            wb = Globals.ThisAddIn.Application.ActiveWorkbook
            Globals.ThisAddIn.WorkbooksCallTransaction(wb).ShowEditBDCScreen()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Edit recording failed")
        Finally
            ReleaseComObject(wb)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End Try
    End Sub

    Private Sub ButtonRegen_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonRegen.Click
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        Dim wb As Excel.Workbook = Nothing
        RunLicenseCheck()
        Try
            wb = Globals.ThisAddIn.Application.ActiveWorkbook
            ' Same lookup and error handling as the edit handler, but rebuilds the data sheet;
            ' both arguments are deliberately passed as Nothing.
            Globals.ThisAddIn.WorkbooksCallTransaction(wb).RegenerateDataSheet(Nothing, Nothing)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Regenerate failed")
        Finally
            ReleaseComObject(wb)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End Try
    End Sub

    Private Sub ButtonRun_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonRun.Click
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        RunLicenseCheck()
        ' Runs a probe for Excel's cell edit mode first; when a cell entry is still open the run
        ' is abandoned, and the cursor must be reset here because the Try/Finally that normally
        ' restores it has not been entered yet.
        If IsEditing() Then
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
            Exit Sub
        End If
        Dim wb As Excel.Workbook = Nothing
        Try
            wb = Globals.ThisAddIn.Application.ActiveWorkbook
            ' The three check boxes behave as one radio group through their click handlers, and
            ' the order of tests decides the mode: Normal wins, then StopOnError, and anything
            ' else, including no box checked at all, runs with every screen shown.
            If CheckBoxNormal.Checked Then
                Globals.ThisAddIn.WorkbooksCallTransaction(wb).RunSelection(ISAPCallTransaction.BatchMode.Normal)
            ElseIf CheckBoxStopOnError.Checked Then
                Globals.ThisAddIn.WorkbooksCallTransaction(wb).RunSelection(ISAPCallTransaction.BatchMode.StoppOnErrors)
            Else
                Globals.ThisAddIn.WorkbooksCallTransaction(wb).RunSelection(ISAPCallTransaction.BatchMode.ShowAllScreens)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Upload failed")
        Finally
            ReleaseComObject(wb)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End Try
    End Sub

    ''' <summary>
    ''' Detects edit mode by switching Application.Interactive off and back on; Excel rejects that
    ''' change while a cell is being edited, so any exception is treated as edit mode and reported.
    ''' If Interactive is already False the probe is skipped and False is returned.
    ''' </summary>
    Function IsEditing() As Boolean
        If Not Globals.ThisAddIn.Application.Interactive Then Return False
        Try
            Globals.ThisAddIn.Application.Interactive = False
            Globals.ThisAddIn.Application.Interactive = True
        Catch
            MsgBox("The workbook must be in non Edit Mode to upload to SAP!" & vbLf & vbLf & "Complete your entry first and try again" & vbLf)
            Return True
        End Try
        Return False
    End Function

    Private Sub ButtonEditMessages_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonEditMessages.Click
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        Dim wb As Excel.Workbook = Nothing
        RunLicenseCheck()
        Try
            wb = Globals.ThisAddIn.Application.ActiveWorkbook
            Globals.ThisAddIn.WorkbooksCallTransaction(wb).ShowEditMessageScreen()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Edit messages failed")
        Finally
            ReleaseComObject(wb)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End Try
    End Sub

    ''' <summary>
    ''' Forces this box on and the other two off, so clicking an already checked box cannot leave
    ''' the group with nothing selected.
    ''' </summary>
    Private Sub CheckBoxNormal_Click(sender As Object, e As RibbonControlEventArgs) Handles CheckBoxNormal.Click
        RunLicenseCheck()
        CheckBoxNormal.Checked = True
        CheckBoxStopOnError.Checked = False
        CheckBoxShowAllScreens.Checked = False
    End Sub

    ''' <summary>
    ''' Same exclusive selection as the Normal box, choosing the stop-on-error mode.
    ''' </summary>
    Private Sub CheckBoxStopOnError_Click(sender As Object, e As RibbonControlEventArgs) Handles CheckBoxStopOnError.Click
        RunLicenseCheck()
        CheckBoxNormal.Checked = False
        CheckBoxStopOnError.Checked = True
        CheckBoxShowAllScreens.Checked = False
    End Sub

    ''' <summary>
    ''' Same exclusive selection, choosing the mode that shows every screen.
    ''' </summary>
    Private Sub CheckBoxShowAllScreens_Click(sender As Object, e As RibbonControlEventArgs) Handles CheckBoxShowAllScreens.Click
        RunLicenseCheck()
        CheckBoxNormal.Checked = False
        CheckBoxStopOnError.Checked = False
        CheckBoxShowAllScreens.Checked = True
    End Sub

    Private Sub ButtonSetup_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonSetup.Click
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        RunLicenseCheck()
        Dim frm As New FormSetup
        frm.ShowDialog()
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
    End Sub

    Private Sub ButtonExecuteRFC_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonExecuteRFC.Click
        Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlWait
        Dim wb As Excel.Workbook = Nothing
        RunLicenseCheck()
        Try
            wb = Globals.ThisAddIn.Application.ActiveWorkbook
            Globals.ThisAddIn.WorkbooksRFC(wb).RunSelection()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "RFC call failed")
        Finally
            ReleaseComObject(wb)
            Globals.ThisAddIn.Application.Cursor = Excel.XlMousePointer.xlDefault
        End Try
    End Sub

    ''' <summary>
    ''' Converts an old-format template: the old handler is read into memory first, and only after
    ''' that succeeds is the original file renamed and deleted and the new workbook filled in.
    ''' </summary>
    Private Sub ButtonConvert_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonConvert.Click
        Dim wb As Excel.Workbook = Nothing
        RunLicenseCheck()
        Try
            wb = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim OldHandler As OldWorkbookHandler = Globals.ThisAddIn.WorkbooksOld(wb)
            CallTransactionWorkbookHandler.OpenNew()
            ' Takes the handler that OpenNew just registered, relying on it being the last entry
            ' of WorkbooksCallTransaction.
            Dim NewHandler As CallTransactionWorkbookHandler = Globals.ThisAddIn.WorkbooksCallTransaction.Last.Value
            Try
                ' A read failure leaves the original file untouched; Exit Sub still runs the outer
                ' Finally, so the reference is released.
                OldHandler.ReadBDC()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Conversion failed")
                Exit Sub
            End Try
            NewHandler.WriteMessages(New List(Of MessageLine))

            ' Name and path are captured before Rename so that the delete and the new file name
            ' both use the original name.
            Dim fileName As String = wb.Name
            Dim filePath As String = wb.Path
            ' For a file named Orders.xls, the old workbook becomes ZZ_OLD_Orders.xls, the file at
            ' the original Orders.xls path is deleted, and the new template is written with the
            ' name plus "x", i.e. Orders.xlsx.
            OldHandler.Rename("ZZ_OLD_" + fileName, Nothing)
            System.IO.File.Delete(System.IO.Path.Combine(filePath, fileName))
            NewHandler.WriteBDC(OldHandler.BDCList)
            ' The header text read from the old workbook is passed on, together with the target
            ' path for the converted file.
            NewHandler.WriteDataHeaders(False, OldHandler.GetHeaderText(), System.IO.Path.Combine(filePath, fileName + "x"))
            ReleaseComObject(wb)
            OldHandler.Close()
            MsgBox("Successfully converted Easy Upload template to new RoboTransact template." + vbLf + vbLf + "The old file is renamed to:" + vbLf + "ZZ_OLD_" + fileName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Conversion failed")
        Finally
            ReleaseComObject(wb)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the function editor for the active workbook's RFC handler, with the same lookup, error
    ''' message and release pattern used by the other buttons.
    ''' </summary>
    Private Sub ButtonEditFunction_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonEditFunction.Click
        RunLicenseCheck()
        Dim wb As Excel.Workbook = Nothing
        Try
            wb = Globals.ThisAddIn.Application.ActiveWorkbook
            Globals.ThisAddIn.WorkbooksRFC(wb).ShowEditScreen()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Edit function failed")
        Finally
            ReleaseComObject(wb)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a new full-function workbook directly, without a workbook lookup or an error handler.
    ''' </summary>
    Private Sub ButtonCreateNew_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonCreateNew.Click
        FullFunctionWorkbookHandler.OpenNew()
    End Sub

    ''' <summary>
    ''' Opens the definition editor for the active workbook's full-function handler; the workbook
    ''' reference is released in Finally.
    ''' </summary>
    Private Sub ButtonEditDef_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonEditDef.Click
        RunLicenseCheck()
        Dim wb As Excel.Workbook = Nothing
        Try
            wb = Globals.ThisAddIn.Application.ActiveWorkbook
            Globals.ThisAddIn.WorkbooksFullFunction(wb).ShowEditScreen()
        Catch ex As Exception
            Throw ex
        Finally
            ReleaseComObject(wb)
        End Try
    End Sub

    ''' <summary>
    ''' Per-instance flag that limits the license work in RunLicenseCheck to the first button or
    ''' check-box click on this ribbon.
    ''' </summary>
    Private Property _licenseStatusCheckedAlready As Boolean = False

    ''' <summary>
    ''' Every ribbon action calls this first, but the work is done only once. A licensed copy with
    ''' 15 or fewer days left shows a warning (15 warns, 16 does not), and the DisableRecording
    ''' product feature is stored in the user settings as the string "true" or "false" and hides or
    ''' shows the record button to match. The flag is set only after all of these steps succeed.
    ''' </summary>
    Private Sub RunLicenseCheck()
        Try
            If Not _licenseStatusCheckedAlready Then
                If Globals.ThisAddIn.RoboLicenseManager.IsLicensed Then
                    If Globals.ThisAddIn.RoboLicenseManager.DaysRemaining <= 15 Then
                        MsgBox(String.Format("You RoboTransact license will expire in {0} days", Globals.ThisAddIn.RoboLicenseManager.DaysRemaining))
                    End If
                End If

                If Globals.ThisAddIn.RoboLicenseManager.IsProductFeature("DisableRecording") Then
                    Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.DisableRecording, "true")
                    ' Goes through Globals.Ribbons.Ribbon1 to change the record button on the
                    ' registered ribbon instance.
                    Globals.Ribbons.Ribbon1.ButtonRecord.Visible = False
                Else
                    Globals.ThisAddIn.UserSettings.SetParameter(UserSettings.Key.DisableRecording, "false")
                    Globals.Ribbons.Ribbon1.ButtonRecord.Visible = True
                End If
                _licenseStatusCheckedAlready = True
            End If
        Catch ex As Exception
            ' The product stays usable even when the license check fails.
            _licenseStatusCheckedAlready = True
        End Try
    End Sub

End Class
