' Runs a remote function call described as a list of FunctionStepLine steps against one
' RfcDestination. Each step's ActionType is read in order like a small script: create the
' function, fill export fields and table rows, execute, then copy import fields and table rows
' back into the steps' Value. CallRFC does this on the calling thread and returns an RFCResult
' rather than throwing. CallRFCAsynch runs the same work on a BackgroundWorker and passes the
' RFCResult to the caller's completion handler. Only one asynchronous call per instance can be
' running.
Imports System.ComponentModel
Imports SAP.Middleware.Connector
Public Class SAP_RFC_clientNETCon

    ''' <summary>
    ''' Set once; it serves both the repository lookup that creates functions and Invoke.
    ''' </summary>
    ReadOnly Destination As RfcDestination
    ''' <summary>
    ''' Kept between calls so that a busy worker can be detected.
    ''' </summary>
    Private Background1 As BackgroundWorker

    Public Function GetRFCFunction(ByVal RFCName As String) As IRfcFunction
        Try
            ' The function metadata comes from the destination's repository, so an unknown name or
            ' a connection failure lands in the catch.
            GetRFCFunction = Destination.Repository.CreateFunction(RFCName)
        Catch ex As Exception
            Globals.ThisAddIn.ErrorLog.ShowMessageBoxAndWriteException(ex, ErrorLog.MessageClass.ServerError, "Failed to get function " & RFCName)
            ' After the message is shown and logged the caller gets Nothing, and CallRFC turns
            ' that into an exception that stops the step list.
            Return Nothing
        End Try

    End Function


    Public Sub CallRFCAsynch(ByVal FunctionStepList As List(Of FunctionStepLine), ByVal TargetMessageCell As Microsoft.Office.Interop.Excel.Range, ByVal RFCResponseHandler As RunWorkerCompletedEventHandler)

        ' A finished worker is disposed and replaced so handlers from earlier calls are dropped; a
        ' running one makes this call throw instead of queueing.
        If Background1 IsNot Nothing Then
            If Background1.IsBusy Then
                Throw New ApplicationException("Call RFC already in progress")
            Else
                Background1.Dispose()
                Background1 = Nothing
            End If
        End If

        Background1 = New BackgroundWorker
        AddHandler Background1.DoWork, AddressOf CallRFCDoWork
        ' The caller's handler receives the RFCResult as e.Result.
        AddHandler Background1.RunWorkerCompleted, RFCResponseHandler

        Dim e As New CallTransactionDoWorkEventArgs
        e.InputList = FunctionStepList
        e.TargetMessageCell = TargetMessageCell

        Background1.RunWorkerAsync(e)


    End Sub

    Private Sub CallRFCDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim Args = CType(e.Argument, CallTransactionDoWorkEventArgs)
        ' CallRFC catches its own failures, so errors arrive inside the RFCResult rather than in
        ' e.Error.
        Dim Result = CallRFC(Args.InputList, Args.TargetMessageCell)

        e.Result = Result

    End Sub

    ''' <summary>
    ''' Holds what the last structural step set up, which decides where the following AddValue and
    ''' GetValue steps write or read. Under Initial, AddTable, GetTable or NoMoreRows, AddValue
    ''' throws and GetValue does nothing.
    ''' </summary>
    Private Enum Actions
        Initial
        AddExport
        AddTableRow
        AddTable
        GetImport
        GetTableRow
        GetTable
        NoMoreRows
    End Enum
    ''' <summary>
    ''' Steps run strictly in list order, each relying on state left by earlier ones. Step kinds not
    ''' matched below are ignored.
    ''' </summary>
    Public Function CallRFC(ByVal FunctionStepList As List(Of FunctionStepLine), ByVal TargetMessageCell As Microsoft.Office.Interop.Excel.Range) As RFCResult

        Dim result As New RFCResult()

        Dim RFCCalledOK As Boolean = False

        Try

            Dim Action As Actions = Actions.Initial
            Dim Func As IRfcFunction = Nothing
            Dim RfcStructure As IRfcStructure = Nothing
            Dim RfcTable As IRfcTable = Nothing
            Dim RfcTableRow As IRfcStructure = Nothing
            Dim fieldname As String = Nothing
            Dim RowCount As Integer = 0
            Dim dataType As RfcDataType

            result.TargetMessageCell = TargetMessageCell

            ' Example: CreateFunction F, AddExport P where P is a structure, AddValue A=1,
            ' AddValue B=2, Execute sets fields A and B of P and then invokes F; if P were scalar,
            ' each AddValue would set P itself.
            For Each step1 As FunctionStepLine In FunctionStepList

                Select Case step1.ActionType

                    Case "CreateFunction"

                        Func = GetRFCFunction(step1.Parameter)
                        If Func Is Nothing Then Throw New ApplicationException("Failed to create function " & step1.Parameter)
                        Action = Actions.Initial

                    Case "AddExport"

                        Try

                            Action = Actions.AddExport
                            fieldname = step1.Parameter
                            ' The metadata type decides whether AddValue writes into a structure
                            ' or sets the parameter directly; an unknown name stops the whole
                            ' list.
                            dataType = Func.Metadata(fieldname).dataType
                            If dataType = RfcDataType.STRUCTURE Then RfcStructure = Func.GetStructure(fieldname)

                        Catch ex As Exception
                            Throw New ApplicationException("Failed to AddExport" & step1.Parameter)
                        End Try


                    Case "AddValue"

                        Try
                            If Action = Actions.AddExport Then
                                If dataType = RfcDataType.STRUCTURE Then
                                    RfcStructure.SetValue(step1.Parameter, step1.Value)
                                Else
                                    Func.SetValue(fieldname, step1.Value)
                                End If

                            ElseIf Action = Actions.AddTableRow Then


                                ' Append(1) in AddTableRow makes the new row current, so SetValue
                                ' writes into the most recently appended row.
                                RfcTable.SetValue(step1.Parameter, step1.Value)

                            Else
                                Throw New ApplicationException("Not defined action: " & step1.ActionType & " " & step1.Parameter)

                            End If
                        Catch ex As Exception
                            Throw New ApplicationException("Failed to AddValue to field " & step1.Parameter)
                        End Try

                    Case "AddTable"

                        Try
                            RfcTable = Func.GetTable(step1.Parameter)
                            ' AddValue right after this throws; an AddTableRow step must come
                            ' first.
                            Action = Actions.AddTable
                        Catch ex As Exception
                            Throw New ApplicationException("Failed to add table " & step1.Parameter)
                        End Try


                    Case "AddTableRow"
                        Try
                            RfcTable.Append(1)
                            Action = Actions.AddTableRow
                        Catch
                            Throw New ApplicationException("Failed to add row to table " & fieldname)
                        End Try

                    Case "Execute"

                        Try
                            Func.Invoke(Destination)
                            ' Only this flag marks success, so a list without an Execute step is
                            ' reported as failed even if every other step worked.
                            RFCCalledOK = True
                        Catch ex As Exception
                            Throw New ApplicationException("Failed to Execute function" & step1.Parameter & vbLf & ex.Message)
                        End Try
                    Case "GetImport"
                        Try
                            Action = Actions.GetImport
                            fieldname = step1.Parameter
                            dataType = Func.metadata(fieldname).dataType
                            If dataType = RfcDataType.STRUCTURE Then RfcStructure = Func.GetStructure(fieldname)
                        Catch ex As Exception
                            'skip; GetValue then reads nothing from an earlier structure
                            RfcStructure = Nothing
                        End Try
                    Case "GetTable"
                        Try

                            RfcTable = Func.GetTable(step1.Parameter)
                            Action = Actions.GetTable
                            ' Resets the row cursor, so each GetTable starts reading from row 0.
                            RowCount = 0
                        Catch ex As Exception
                            'Skip it; the row steps then read nothing from an earlier table
                            RfcTable = Nothing
                            Action = Actions.GetTable
                        End Try
                    Case "GetTableRow"
                        Try

                            ' For a two-row table, three GetTableRow steps give rows 0 and 1 and
                            ' then NoMoreRows, after which GetValue steps keep their previous
                            ' Value.
                            If RfcTable.RowCount > RowCount Then
                                RfcTableRow = RfcTable.GetStructure(RowCount)
                                Action = Actions.GetTableRow
                                RowCount = RowCount + 1
                            Else
                                Action = Actions.NoMoreRows
                            End If

                        Catch ex As Exception
                            'Skip it
                        End Try
                    Case "GetValue"
                        Try
                            Select Case Action

                                Case Actions.GetImport
                                    If dataType = RfcDataType.STRUCTURE Then
                                        ' Results are written into the caller's step objects, so
                                        ' the list passed in is changed and also returned as
                                        ' Result.
                                        step1.Value = RfcStructure.GetValue(step1.Parameter).ToString
                                    Else
                                        step1.Value = Func.GetValue(fieldname).ToString
                                    End If

                                Case Actions.GetTableRow
                                    step1.Value = (RfcTableRow.GetValue(step1.Parameter)).ToString


                            End Select
                        Catch ex As Exception
                            'fail silently
                        End Try
                End Select
            Next
            If RFCCalledOK Then
                result.Result = FunctionStepList
                result.ExceptionRaised = False
            Else
                result.ExceptionRaised = True
                result.Result = FunctionStepList
                ' The number reported is the list's step count; every step was processed.
                result.ExceptionText = "RFC not executed. Stopped on row " & FunctionStepList.Count
            End If


        Catch ex As Exception
            ' A throwing step stops processing, while earlier steps keep the values they read; its
            ' message becomes ExceptionText.
            result.ExceptionRaised = True
            result.Result = FunctionStepList
            result.ExceptionText = ex.Message
        End Try

        Return result

    End Function

    Public Sub New(ByVal Destination As RfcDestination)
        Me.Destination = Destination
    End Sub

    ''' <summary>
    ''' Bundles both inputs because RunWorkerAsync takes a single argument.
    ''' </summary>
    Private Class CallTransactionDoWorkEventArgs
        Public Property InputList As List(Of FunctionStepLine)
        Public Property TargetMessageCell As Microsoft.Office.Interop.Excel.Range
    End Class

End Class
