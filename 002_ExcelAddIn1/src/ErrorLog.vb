' Appends tab-separated lines of timestamp, upper-cased message class, source and message to the
' file named at construction, optionally after showing a message box. Every overload ends in the
' string form of WriteToLog. The exception overloads first flatten the exception's message, stack
' trace and inner exception into those columns. Each logging method catches and discards its own
' exceptions, so a failed write or dialog never reaches the caller.
Imports System.IO


Public Class ErrorLog

    Private ReadOnly FileName As String

    ''' <summary>
    ''' Puts the stack trace in the source column and the exception message in the message column.
    ''' </summary>
    Public Sub WriteException(ByVal Ex As Exception)
        Try
            WriteToLog(Ex.StackTrace, MessageClass.ApplicationError, Ex.Message)
        Catch ex2 As Exception
        End Try
    End Sub

    Public Sub WriteException(ByVal Ex As Exception, ByVal Description As String)
        Try
            ' A description is trimmed, given a closing period if it lacks one, then a trailing
            ' space, and prepended to the stack trace; for example "Save failed" becomes "Save
            ' failed. " before the trace.
            If Not String.IsNullOrWhiteSpace(Description) Then
                Description = Trim(Description)
                If Right(Description, 1) <> "." Then
                    Description = Description & "."
                End If
                Description = Description & " "
                WriteToLog(Description & Ex.StackTrace, MessageClass.ApplicationError, Ex.Message)
            Else
                WriteToLog(Ex.StackTrace, MessageClass.ApplicationError, Ex.Message)
            End If
        Catch ex2 As Exception
        End Try
    End Sub

    Public Sub WriteToLog(ByVal Source As String, ByVal MClass As MessageClass, ByVal Message As String)
        Try
            ' Now.ToString follows the current culture, and the enum name is upper-cased, so
            ' ApplicationError is logged as APPLICATIONERROR.
            File.AppendAllText(FileName, Now.ToString & vbTab & MClass.ToString.ToUpper & vbTab & Source & vbTab & Message & vbNewLine)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub WriteToLog(ByVal Source As String, ByVal MClass As MessageClass, ByVal Ex As Exception)
        Try
            Dim ExInnerMessage, ExInnerStackTrace As String
            ' Missing inner details become empty strings, so the concatenation below still yields
            ' the same tab-separated layout.
            If Ex.InnerException Is Nothing Then
                ExInnerMessage = ""
                ExInnerStackTrace = ""
            Else
                ExInnerMessage = Ex.InnerException.Message
                If Not String.IsNullOrWhiteSpace(Ex.InnerException.StackTrace) Then
                    ExInnerStackTrace = Ex.InnerException.StackTrace
                Else
                    ExInnerStackTrace = ""
                End If
            End If
            WriteToLog(Source, MClass, Ex.Message & " Inner exception :" & ExInnerMessage & vbTab & Ex.StackTrace & vbTab & ExInnerStackTrace)
        Catch ex2 As Exception
        End Try
    End Sub

    Public Sub ShowMessageBoxAndWriteToLog(ByVal Source As String, ByVal MClass As MessageClass, ByVal Message As String)
        Try
            ' Each of the four enum members gets its own caption and icon; any other value shows
            ' no box but is still logged.
            Select Case MClass
                Case MessageClass.ApplicationError
                    MsgBox(Message, MsgBoxStyle.Critical, "Application Error")
                Case MessageClass.FileError
                    MsgBox(Message, MsgBoxStyle.Critical, "File Error")
                Case MessageClass.OK
                    MsgBox(Message, MsgBoxStyle.Information, "Information")
                Case MessageClass.ServerError
                    MsgBox(Message, MsgBoxStyle.Critical, "Server Error")
            End Select
            WriteToLog(Source, MClass, Message)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ShowMessageBoxAndWriteToLog(ByVal Source As String, ByVal MClass As MessageClass, ByVal Ex As Exception)
        Try
            Dim ExInnerMessage As String
            If Ex.InnerException Is Nothing Then
                ExInnerMessage = ""
            Else
                ExInnerMessage = Ex.InnerException.Message
            End If
            ' Only the two messages are combined here; neither stack trace reaches the log.
            ShowMessageBoxAndWriteToLog(Source, MClass, Ex.Message & " Inner exception :" & ExInnerMessage)
        Catch ex2 As Exception
        End Try
    End Sub

    Public Sub ShowMessageBoxAndWriteException(ByVal Ex As Exception, ByVal MClass As MessageClass, ByVal Message As String)
        Try
            Select Case MClass
                Case MessageClass.ApplicationError
                    MsgBox(Message, MsgBoxStyle.Critical, "Application Error")
                Case MessageClass.FileError
                    MsgBox(Message, MsgBoxStyle.Critical, "File Error")
                Case MessageClass.OK
                    MsgBox(Message, MsgBoxStyle.Information, "Information")
                Case MessageClass.ServerError
                    MsgBox(Message, MsgBoxStyle.Critical, "Server Error")
            End Select
            ' The shown message doubles as the description, so it prefixes the stack trace in the
            ' source column.
            WriteException(Ex, Message)
        Catch ex2 As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The path is stored as given; File.AppendAllText creates the file on first write if it is
    ''' absent.
    ''' </summary>
    Public Sub New(ByVal FileName As String)
        Me.FileName = FileName
    End Sub

    Public Enum MessageClass
        OK = 0
        ServerError = 1
        FileError = 2
        ApplicationError = 3
    End Enum

End Class
