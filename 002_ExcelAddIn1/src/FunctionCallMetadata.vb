' Reads function-module metadata from the SAP system behind the destination passed to the
' constructor. Names are found by invoking RFC_FUNCTION_SEARCH, while parameters, exceptions and
' descriptions come from the destination's repository on every call. The two refresh methods
' rebuild a saved parameter list against current metadata: they reuse saved objects matched by
' name, add new ones and drop parameters the function no longer has. Every method rethrows any
' error to its caller.
Imports SAP.Middleware.Connector

Public Class FunctionCallMetadata
    ''' <summary>
    ''' Set only by the constructor; every method reaches the system through it.
    ''' </summary>
    Private Destination As RfcDestination
    Public Function GetFunctionList(SearchString As String) As List(Of String)
        Dim Result As New List(Of String)
        Dim RfcTable As IRfcTable

        Try
            Dim rfcFunctionInfo As IRfcFunction = Destination.Repository.CreateFunction("RFC_FUNCTION_SEARCH")
            rfcFunctionInfo.SetValue("FUNCNAME", SearchString)
            rfcFunctionInfo.Invoke(Destination)

            RfcTable = rfcFunctionInfo.GetTable("FUNCTIONS")

            ' An empty result table yields an empty list rather than an error.
            If RfcTable.RowCount > 0 Then
                For i = 0 To RfcTable.RowCount - 1
                    ' Moving the table cursor makes GetString read the field of row i.
                    RfcTable.CurrentIndex = i
                    Result.Add(RfcTable.GetString("FUNCNAME"))
                Next
            End If

        Catch ex As Exception
            Throw ex
        End Try

        Return Result
    End Function

    Public Function GetRrcParametersImport(FunctionName As String) As List(Of RfcParameterImport)
        Dim Result As New List(Of RfcParameterImport)
        Dim info As RfcFunctionMetadata
        Try

            info = Destination.Repository.GetFunctionMetadata(FunctionName)

            For i = 0 To info.ParameterCount - 1
                ' Only IMPORT parameters are kept; parameters of any other direction appear in
                ' neither this list nor the export list.
                If info(i).Direction = RfcDirection.IMPORT Then
                    Result.Add(New RfcParameterImport(info(i)))
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Return Result
    End Function
    Public Function GetRrcParametersExport(FunctionName As String) As List(Of RfcParameterExport)
        Dim Result As New List(Of RfcParameterExport)
        Dim info As RfcFunctionMetadata
        Try

            info = Destination.Repository.GetFunctionMetadata(FunctionName)

            For i = 0 To info.ParameterCount - 1
                If info(i).Direction = RfcDirection.EXPORT Then
                    Result.Add(New RfcParameterExport(info(i)))
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Return Result
    End Function

    Public Function GetRrcExceptions(FunctionName As String) As List(Of RfcAbapExceptionMetadata)
        Dim info As RfcFunctionMetadata
        Dim Result As New List(Of RfcAbapExceptionMetadata)
        Try
            info = Destination.Repository.GetFunctionMetadata(FunctionName)
            ' Exceptions are read by position, from 0 to ExceptionCount minus 1.
            For i = 0 To info.ExceptionCount - 1
                Result.Add(info.GetAbapException(i))
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return Result
    End Function

    Public Function GetDescription(FunctionName As String) As String
        Try
            ' Fetches the function's metadata and reads its description in one step.
            Return Destination.Repository.GetFunctionMetadata(FunctionName).GetDescription
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Function RefreshRrcParametersImport(FunctionName As String, Original As List(Of RfcParameterImport)) As List(Of RfcParameterImport)
        Dim Result As New List(Of RfcParameterImport)
        Dim info As RfcFunctionMetadata
        Try
            info = Destination.Repository.GetFunctionMetadata(FunctionName)
            For i = 0 To info.ParameterCount - 1
                If info(i).Direction = RfcDirection.IMPORT Then
                    Dim ExistingParameter As RfcParameterImport
                    ' SingleOrDefault gives Nothing when no saved parameter has this name, and
                    ' throws if two saved parameters share it.
                    ExistingParameter = Original.Where(Function(p) p.Name = info(i).Name).Select(Function(p) p).SingleOrDefault
                    If ExistingParameter Is Nothing Then
                        Result.Add(New RfcParameterImport(info(i)))
                    Else
                        ' The saved instance is updated with the current metadata and carried into
                        ' the result.
                        ExistingParameter.Refresh(info(i))
                        ' Result order follows the metadata, not Original. For saved A and B
                        ' against current imports A and C, the result is the refreshed A, then a
                        ' new C, and B is dropped.
                        Result.Add(ExistingParameter)
                    End If

                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Return Result
    End Function
    Public Function RefreshRrcParametersExport(FunctionName As String, Original As List(Of RfcParameterExport)) As List(Of RfcParameterExport)
        Dim Result As New List(Of RfcParameterExport)
        Dim info As RfcFunctionMetadata
        Try
            info = Destination.Repository.GetFunctionMetadata(FunctionName)

            For i = 0 To info.ParameterCount - 1
                If info(i).Direction = RfcDirection.EXPORT Then
                    ' This uses the same name matching as the import refresh: Nothing adds a new
                    ' parameter, and a match is refreshed and kept.
                    Dim ExistingParameter As RfcParameterExport = Original.Where(Function(p) p.Name = info(i).Name).Select(Function(p) p).SingleOrDefault
                    If ExistingParameter Is Nothing Then
                        Result.Add(New RfcParameterExport(info(i)))
                    Else
                        ExistingParameter.Refresh(info(i))
                        Result.Add(ExistingParameter)
                    End If

                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Return Result
    End Function


    Public Sub New(Destination As RfcDestination)
        Me.Destination = Destination

    End Sub
End Class
