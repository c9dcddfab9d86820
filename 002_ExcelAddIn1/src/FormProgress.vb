' Shows progress for a job of known row count: elapsed time, estimated time left and estimated
' finish time. The caller reports rows through AddRowFinished and polls Abort, which the Cancel
' button sets.
Imports Telerik.WinControls.UI

Public Class FormProgress
    Public Sub New(TotalRowCount As Integer)
        Call InitializeComponent()
        Me.TotalRowCount = TotalRowCount
    End Sub
    Public Property Abort As Boolean
    Public Property TotalRowCount As Integer
    Dim FinishedRows As Integer
    Dim StartTime As Date
    Private Sub FormProgress1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        StartTime = Now
        LabelStart.Text = StartTime.ToLongTimeString
        ProgressBar1.Maximum = TotalRowCount
    End Sub
    Public Sub AddRowFinished()
        AddRowFinished(1)
    End Sub
    Public Sub AddRowFinished(ByVal RowCount As Integer)
        FinishedRows += RowCount
        ' Skips updates at zero rows, which avoids dividing by zero, and at or past the total.
        If Not (FinishedRows >= TotalRowCount Or FinishedRows = 0) Then
            Dim TS = New TimeSpan(Now.Ticks - StartTime.Ticks)

            LabelElapsed.Text = New Date(TS.Ticks).ToLongTimeString

            ' Average ticks per row times rows left, e.g. 10 s for 20 of 100 rows gives 0.5 s × 80
            ' = 40 s.
            Dim TSLeft = New TimeSpan(CLng((TS.Ticks / FinishedRows) * (TotalRowCount - FinishedRows)))
            LabelEstimatedLeft.Text = New Date(TSLeft.Ticks).ToLongTimeString
            LabelEstimatedFinish.Text = Now.AddTicks(TSLeft.Ticks).ToLongTimeString
            ProgressBar1.Value1 = FinishedRows

        End If

    End Sub

    Private Sub RadLabel4_Click(sender As Object, e As EventArgs) Handles LabelStart.Click

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        ' Only raises the flag; work stops when the caller checks Abort.
        Abort = True
        LabelAbort.Visible = True
    End Sub
End Class
