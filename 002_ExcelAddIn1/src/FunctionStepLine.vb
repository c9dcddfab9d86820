''' <summary>
''' Holds one step of a function's step list and converts whole lists to and from a DataTable whose
''' column names equal the property names. FunctionStepListToDataTable writes every property of each
''' line into one row. FunctionStepDataTableToList reads the rows back and fills any missing column
''' or DBNull cell with String.Empty, 0 or False, so a table with fewer columns still loads. The
''' column names are the only link between the two conversions, so a new property needs its column,
''' its write and its read added in all three places. Clone gives a shallow copy through ICloneable.
''' </summary>
Public Class FunctionStepLine
    Implements ICloneable
    ''' <summary>
    ''' Builds a new table on each call, with columns in the order of the Add calls. An empty list
    ''' gives a table with all 21 columns and no rows. Type.GetType with full type names sets the
    ''' column types, so IntLength and Decimals are Int32 columns and most flags are Boolean
    ''' columns.
    ''' </summary>
    Public Shared Function FunctionStepListToDataTable(FunctionStepList As List(Of FunctionStepLine)) As DataTable
        Dim FunctionStepDataTable As New DataTable
        FunctionStepDataTable.Columns.Add("ActionType", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("Parameter", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("Text", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("TabName", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("FieldName", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("DomName", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("RollName", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("AssociatedType", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("IntLength", Type.GetType("System.Int32"))
        FunctionStepDataTable.Columns.Add("Decimals", Type.GetType("System.Int32"))
        FunctionStepDataTable.Columns.Add("Value", Type.GetType("System.String"))

        ' IsDataField is a String column although the property is Boolean, so the row holds the
        ' text "True" or "False". CType in FunctionStepDataTableToList turns that text back into a
        ' Boolean.
        FunctionStepDataTable.Columns.Add("IsDataField", Type.GetType("System.String"))

        FunctionStepDataTable.Columns.Add("IsParameterField", Type.GetType("System.Boolean"))

        FunctionStepDataTable.Columns.Add("Skip", Type.GetType("System.Boolean"))
        FunctionStepDataTable.Columns.Add("SkipIfEmpty", Type.GetType("System.Boolean"))

        FunctionStepDataTable.Columns.Add("IsFixedValue", Type.GetType("System.Boolean"))

        FunctionStepDataTable.Columns.Add("DataName", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("ParameterName", Type.GetType("System.String"))
        FunctionStepDataTable.Columns.Add("HeaderKey", Type.GetType("System.Boolean"))
        FunctionStepDataTable.Columns.Add("LoopStart", Type.GetType("System.Boolean"))
        FunctionStepDataTable.Columns.Add("LoopEnd", Type.GetType("System.Boolean"))

        For Each FunctionStepLine In FunctionStepList
            ' Rows.Add with no values creates an empty row and appends it at once, and the
            ' assignments below fill it column by column.
            Dim Row As DataRow = FunctionStepDataTable.Rows.Add
            Row("ActionType") = FunctionStepLine.ActionType
            Row("Parameter") = FunctionStepLine.Parameter
            Row("Text") = FunctionStepLine.Text
            Row("TabName") = FunctionStepLine.TabName
            Row("FieldName") = FunctionStepLine.FieldName
            Row("DomName") = FunctionStepLine.DomName
            Row("RollName") = FunctionStepLine.RollName
            Row("AssociatedType") = FunctionStepLine.AssociatedType
            Row("IntLength") = FunctionStepLine.IntLength
            Row("Decimals") = FunctionStepLine.Decimals
            Row("Value") = FunctionStepLine.Value

            Row("IsDataField") = FunctionStepLine.IsDataField
            Row("IsParameterField") = FunctionStepLine.IsParameterField

            Row("Skip") = FunctionStepLine.Skip
            Row("SkipIfEmpty") = FunctionStepLine.SkipIfEmpty

            Row("IsFixedValue") = FunctionStepLine.IsFixedValue

            Row("DataName") = FunctionStepLine.DataName
            Row("ParameterName") = FunctionStepLine.ParameterName
            Row("HeaderKey") = FunctionStepLine.HeaderKey
            Row("LoopStart") = FunctionStepLine.LoopStart
            Row("LoopEnd") = FunctionStepLine.LoopEnd
        Next

        ' The returned table is new on every call, so changing it leaves the source list of lines
        ' unchanged.
        Return FunctionStepDataTable
    End Function

    ''' <summary>
    ''' Before indexing Row, each column is checked with Columns.Contains, because indexing a
    ''' missing column throws. AndAlso skips the IsDBNull test in that case. A cell that is present
    ''' but cannot convert, such as the text "abc" in IntLength, still makes CType throw. The method
    ''' returns one line per row in table order, and an empty table gives an empty list.
    ''' </summary>
    Public Shared Function FunctionStepDataTableToList(FunctionStepTable As DataTable) As List(Of FunctionStepLine)
        Dim FunctionStepList As New List(Of FunctionStepLine)
        For Each Row As DataRow In FunctionStepTable.Rows
            Dim FunctionStepLine As New FunctionStepLine
            ' Example: a row whose ActionType cell is DBNull gets ActionType = String.Empty, and a
            ' row holding "X" gets "X". The same pattern repeats for every string column below.
            If FunctionStepTable.Columns.Contains("ActionType") AndAlso Not IsDBNull(Row("ActionType")) Then
                FunctionStepLine.ActionType = CType(Row("ActionType"), String)
            Else
                FunctionStepLine.ActionType = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("Parameter") AndAlso Not IsDBNull(Row("Parameter")) Then
                FunctionStepLine.Parameter = CType(Row("Parameter"), String)
            Else
                FunctionStepLine.Parameter = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("Text") AndAlso Not IsDBNull(Row("Text")) Then
                FunctionStepLine.Text = CType(Row("Text"), String)
            Else
                FunctionStepLine.Text = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("TabName") AndAlso Not IsDBNull(Row("TabName")) Then
                FunctionStepLine.TabName = CType(Row("TabName"), String)
            Else
                FunctionStepLine.TabName = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("FieldName") AndAlso Not IsDBNull(Row("FieldName")) Then
                FunctionStepLine.FieldName = CType(Row("FieldName"), String)
            Else
                FunctionStepLine.FieldName = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("DomName") AndAlso Not IsDBNull(Row("DomName")) Then
                FunctionStepLine.DomName = CType(Row("DomName"), String)
            Else
                FunctionStepLine.DomName = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("RollName") AndAlso Not IsDBNull(Row("RollName")) Then
                FunctionStepLine.RollName = CType(Row("RollName"), String)
            Else
                FunctionStepLine.RollName = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("AssociatedType") AndAlso Not IsDBNull(Row("AssociatedType")) Then
                FunctionStepLine.AssociatedType = CType(Row("AssociatedType"), String)
            Else
                FunctionStepLine.AssociatedType = String.Empty
            End If
            ' Example: a table with no IntLength column gives IntLength = 0 instead of an error,
            ' and Decimals behaves the same way.
            If FunctionStepTable.Columns.Contains("IntLength") AndAlso Not IsDBNull(Row("IntLength")) Then
                FunctionStepLine.IntLength = CType(Row("IntLength"), Int32)
            Else
                FunctionStepLine.IntLength = 0
            End If
            If FunctionStepTable.Columns.Contains("Decimals") AndAlso Not IsDBNull(Row("Decimals")) Then
                FunctionStepLine.Decimals = CType(Row("Decimals"), Int32)
            Else
                FunctionStepLine.Decimals = 0
            End If
            If FunctionStepTable.Columns.Contains("Value") AndAlso Not IsDBNull(Row("Value")) Then
                FunctionStepLine.Value = CType(Row("Value"), String)
            Else
                FunctionStepLine.Value = String.Empty
            End If

            ' Here CType converts the text "True" or "False" that FunctionStepListToDataTable
            ' stores for IsDataField. It also accepts a real Boolean from a table built some other
            ' way.
            If FunctionStepTable.Columns.Contains("IsDataField") AndAlso Not IsDBNull(Row("IsDataField")) Then
                FunctionStepLine.IsDataField = CType(Row("IsDataField"), System.Boolean)
            Else
                FunctionStepLine.IsDataField = False
            End If

            If FunctionStepTable.Columns.Contains("IsParameterField") AndAlso Not IsDBNull(Row("IsParameterField")) Then
                FunctionStepLine.IsParameterField = CType(Row("IsParameterField"), System.Boolean)
            Else
                FunctionStepLine.IsParameterField = False
            End If

            If FunctionStepTable.Columns.Contains("Skip") AndAlso Not IsDBNull(Row("Skip")) Then
                FunctionStepLine.Skip = CType(Row("Skip"), System.Boolean)
            Else
                FunctionStepLine.Skip = False
            End If

            If FunctionStepTable.Columns.Contains("SkipIfEmpty") AndAlso Not IsDBNull(Row("SkipIfEmpty")) Then
                FunctionStepLine.SkipIfEmpty = CType(Row("SkipIfEmpty"), System.Boolean)
            Else
                FunctionStepLine.SkipIfEmpty = False
            End If

            If FunctionStepTable.Columns.Contains("IsFixedValue") AndAlso Not IsDBNull(Row("IsFixedValue")) Then
                FunctionStepLine.IsFixedValue = CType(Row("IsFixedValue"), System.Boolean)
            Else
                FunctionStepLine.IsFixedValue = False
            End If

            If FunctionStepTable.Columns.Contains("DataName") AndAlso Not IsDBNull(Row("DataName")) Then
                FunctionStepLine.DataName = CType(Row("DataName"), String)
            Else
                FunctionStepLine.DataName = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("ParameterName") AndAlso Not IsDBNull(Row("ParameterName")) Then
                FunctionStepLine.ParameterName = CType(Row("ParameterName"), String)
            Else
                FunctionStepLine.ParameterName = String.Empty
            End If
            If FunctionStepTable.Columns.Contains("HeaderKey") AndAlso Not IsDBNull(Row("HeaderKey")) Then
                FunctionStepLine.HeaderKey = CType(Row("HeaderKey"), Boolean)
            Else
                FunctionStepLine.HeaderKey = False
            End If
            If FunctionStepTable.Columns.Contains("LoopStart") AndAlso Not IsDBNull(Row("LoopStart")) Then
                FunctionStepLine.LoopStart = CType(Row("LoopStart"), Boolean)
            Else
                FunctionStepLine.LoopStart = False
            End If
            If FunctionStepTable.Columns.Contains("LoopEnd") AndAlso Not IsDBNull(Row("LoopEnd")) Then
                FunctionStepLine.LoopEnd = CType(Row("LoopEnd"), Boolean)
            Else
                FunctionStepLine.LoopEnd = False
            End If
            ' A line is added only after all 21 properties are set. A conversion error in any
            ' column therefore ends the whole call, and the partly built list is lost.
            FunctionStepList.Add(FunctionStepLine)
        Next
        Return FunctionStepList
    End Function
    ''' <summary>
    ''' Leaves every String property as Nothing and the numbers and flags at 0 and False. Only
    ''' FunctionStepDataTableToList replaces absent strings with String.Empty, so code that works on
    ''' instances made here must handle Nothing.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Property ActionType As String

    Public Property Parameter As String


    Public Property Text As String

    Public Property TabName As String

    Public Property FieldName As String

    Public Property DomName As String

    Public Property RollName As String

    Public Property AssociatedType As String

    Public Property IntLength As Integer

    Public Property Decimals As Integer

    Public Property Value As String

    Public Property IsDataField As Boolean

    Public Property IsParameterField As Boolean

    Public Property Skip As Boolean

    Public Property SkipIfEmpty As Boolean

    ''' <summary>
    ''' Determines If the "Value' is a "Name" in a Data Record or Parameter Record.
    ''' </summary>
    Public Property IsFixedValue As Boolean

    Public Property DataName As String

    Public Property ParameterName As String

    Public Property HeaderKey As Boolean

    '433 New Properties for Looping
    Public Property LoopStart As Boolean

    Public Property LoopEnd As Boolean

    ''' <summary>
    ''' MemberwiseClone copies each property value. Since every property is a String, Integer or
    ''' Boolean, setting a property on the copy leaves the source unchanged. The result is typed
    ''' Object and must be cast back to FunctionStepLine.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

End Class
