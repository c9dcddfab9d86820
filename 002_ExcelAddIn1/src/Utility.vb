Public Class Utility
    ''' <summary>
    ''' Matches the property name case-insensitively. A value CBool cannot convert counts as False.
    ''' </summary>
    Public Shared Function DocPropertyIsTrue(ByVal sDocProperty As String, Wb As Microsoft.Office.Interop.Excel.Workbook) As Boolean
        'Method name:    DocPropertyIsTrue
        'Arguments:      sDocProperty: Document property name
        '                Wb: Workbook object
        'Return Value:   True if document property value is true
        '                False if document property value is false or document property doesn't exist
        'Comments:       Checks a workbook custom document property and returns true or
        '                false as appropriate.
        '-------------------------------------------------------------------------------
        ' Local variables
        '-------------------------------------------------------------------------------
        Dim DocProperties As Microsoft.Office.Core.DocumentProperties = Nothing
        Dim DocProperty As Microsoft.Office.Core.DocumentProperty = Nothing
        '-------------------------------------------------------------------------------
        'Procedure code
        '-------------------------------------------------------------------------------
        Try

            ' CustomDocumentProperties returns a COM object, which is released in Finally.
            DocProperties = Wb.CustomDocumentProperties

            For Each DocProperty In DocProperties
                If UCase(sDocProperty) = UCase(DocProperty.Name) Then
                    Try
                        ' CBool turns numbers (non-zero is True) and "True"/"False" text into a
                        ' Boolean. Anything else throws and counts as False.
                        If CBool(DocProperty.Value) Then Return (True) Else Return (False)
                    Catch ex As Exception
                        Return (False)
                    End Try
                End If
                ' Each non-matching property is released as the loop moves on.
                ReleaseComObject(DocProperty)
            Next
            Return (False)
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every Return too, so the matched property and the collection are released
            ' before the result leaves.
            ReleaseComObject(DocProperty)
            ReleaseComObject(DocProperties)
        End Try
    End Function

    ''' <summary>
    ''' Returns False both for a missing property and for an unreadable value, so a stored False
    ''' looks the same as absence.
    ''' </summary>
    Public Shared Function DocPropertyValue(ByVal sDocProperty As String, ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) As Object
        'Method name:    DocPropertyValue
        'Arguments:      sDocProperty: Document property name
        '                Wb: Workbook object
        'Return Value:   Value of the document property
        '                False if the value can't be read or document property doesn't exist
        'Comments:       Checks a workbook custom document property and returns its value.
        '-------------------------------------------------------------------------------
        ' Local variables
        '-------------------------------------------------------------------------------
        Dim DocProperties As Microsoft.Office.Core.DocumentProperties = Nothing
        Dim DocProperty As Microsoft.Office.Core.DocumentProperty = Nothing
        '-------------------------------------------------------------------------------
        'Procedure code
        '-------------------------------------------------------------------------------
        Try

            DocProperties = Wb.CustomDocumentProperties

            For Each DocProperty In DocProperties
                If UCase(sDocProperty) = UCase(DocProperty.Name) Then
                    Try
                        Return (DocProperty.Value)
                    Catch ex As Exception
                        Return (False)
                    End Try
                End If
                ' Each non-matching property is released as the loop moves on.
                ReleaseComObject(DocProperty)
            Next

            Return (False)
        Catch ex As Exception
            Throw ex
        Finally
            ReleaseComObject(DocProperty)
            ReleaseComObject(DocProperties)
        End Try
    End Function

    ''' <summary>
    ''' Swallows every error, so cleanup in Finally blocks cannot replace the caller's result or
    ''' exception.
    ''' </summary>
    Public Shared Sub ReleaseComObject(ByVal Target As Object)
        'Method name:    ReleaseComObject
        'Arguments:      Target: Object to be released from memory
        'Return Value:   None
        '-------------------------------------------------------------------------------
        'Procedure code
        '-------------------------------------------------------------------------------
        Try
            If Target IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(Target)
                Target = Nothing
            End If
        Catch ex As Exception
            Target = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Creates a deep copy of an object. Avoids issuews realted to renmanent references when lookin up objects
    ''' Requires then type to be serilazable
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="source"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Clone(Of T)(ByVal source As T) As T
        ' Checks only the Serializable flag of T itself. Referenced objects that are not
        ' serializable still fail inside Serialize.
        If Not GetType(T).IsSerializable Then
            Throw New ArgumentException("The type must be serializable.", NameOf(source))
        End If

        ' The type check runs first, so a Nothing source of a non-serializable type still throws.
        If Object.ReferenceEquals(source, Nothing) Then
            Return Nothing
        End If

        Dim formatter As System.Runtime.Serialization.IFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Dim stream As System.IO.Stream = New System.IO.MemoryStream()
        Using stream
            formatter.Serialize(stream, source)
            ' Rewind before reading back, otherwise Deserialize starts at the end of the data just
            ' written.
            stream.Seek(0, System.IO.SeekOrigin.Begin)
            Return CType(formatter.Deserialize(stream), T)
        End Using
    End Function
End Class
