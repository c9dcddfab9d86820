''' <summary>
''' One batch-input line of a recorded transaction (program, screen, field name and value) with the
''' settings the upload uses for it. The two shared functions convert lists of lines to and from a
''' DataTable (the BDC sheet), so the column names must be spelled the same in both directions.
''' </summary>
Public Class BDCLine
    Implements ICloneable

    ''' <summary>
    ''' Builds one row per line, in list order. An empty list gives a table with all columns and no
    ''' rows.
    ''' </summary>
    Public Shared Function BDCListToDataTable(BDCList As List(Of BDCLine)) As DataTable
        Dim BDCDataTable As New DataTable
        BDCDataTable.Columns.Add("LineNum", Type.GetType("System.Int32"))
        BDCDataTable.Columns.Add("Program", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("Dynpro", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("DynBegin", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("FNam", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("FVal", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("Table", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("Field", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("Text", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("DynamicField", Type.GetType("System.Boolean"))
        BDCDataTable.Columns.Add("Skip", Type.GetType("System.Boolean"))
        BDCDataTable.Columns.Add("SkipIfEmpty", Type.GetType("System.Boolean"))
        BDCDataTable.Columns.Add("FixedValue", Type.GetType("System.Boolean"))
        BDCDataTable.Columns.Add("CopyFromLineNumber", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("Rule", Type.GetType("System.String"))
        BDCDataTable.Columns.Add("HeaderKey", Type.GetType("System.Boolean"))
        BDCDataTable.Columns.Add("LoopStart", Type.GetType("System.Boolean"))
        BDCDataTable.Columns.Add("LoopEnd", Type.GetType("System.Boolean"))

        For Each BDCLine In BDCList
            Dim Row As DataRow = BDCDataTable.Rows.Add
            Row("LineNum") = BDCLine.LineNum
            Row("Program") = BDCLine.Program
            Row("Dynpro") = BDCLine.Dynpro
            Row("DynBegin") = BDCLine.DynBegin
            Row("FNam") = BDCLine.FNam
            Row("FVal") = BDCLine.FVal
            Row("Table") = BDCLine.Table
            Row("Field") = BDCLine.Field
            Row("Text") = BDCLine.Text
            Row("DynamicField") = BDCLine.DynamicField
            Row("Skip") = BDCLine.Skip
            Row("SkipIfEmpty") = BDCLine.SkipIfEmpty
            Row("FixedValue") = BDCLine.FixedValue
            Row("CopyFromLineNumber") = BDCLine.CopyFromLineNumber
            Row("Rule") = BDCLine.Rule
            Row("HeaderKey") = BDCLine.HeaderKey
            Row("LoopStart") = BDCLine.LoopStart
            Row("LoopEnd") = BDCLine.LoopEnd
        Next

        Return BDCDataTable
    End Function

    ''' <summary>
    ''' Rebuilds the lines from a table, one per row and in row order. A column that is absent, or a
    ''' cell that holds DBNull, falls back to String.Empty, 0 or False. A present value that cannot
    ''' be converted makes CType throw.
    ''' </summary>
    Public Shared Function BDCDataTableToList(BDCTable As DataTable) As List(Of BDCLine)
        Dim BDCList As New List(Of BDCLine)
        For Each Row As DataRow In BDCTable.Rows
            Dim BDCLine As New BDCLine
            BDCLine.LineNum = CType(ValueOf(Row, "LineNum", 0), Int32)
            BDCLine.Program = CType(ValueOf(Row, "Program", String.Empty), String)
            BDCLine.Dynpro = CType(ValueOf(Row, "Dynpro", String.Empty), String)
            BDCLine.DynBegin = CType(ValueOf(Row, "DynBegin", String.Empty), String)
            BDCLine.FNam = CType(ValueOf(Row, "FNam", String.Empty), String)
            BDCLine.FVal = CType(ValueOf(Row, "FVal", String.Empty), String)
            BDCLine.Table = CType(ValueOf(Row, "Table", String.Empty), String)
            BDCLine.Field = CType(ValueOf(Row, "Field", String.Empty), String)
            BDCLine.Text = CType(ValueOf(Row, "Text", String.Empty), String)
            BDCLine.DynamicField = CType(ValueOf(Row, "DynamicField", False), Boolean)
            BDCLine.Skip = CType(ValueOf(Row, "Skip", False), Boolean)
            BDCLine.SkipIfEmpty = CType(ValueOf(Row, "SkipIfEmpty", False), Boolean)
            BDCLine.FixedValue = CType(ValueOf(Row, "FixedValue", False), Boolean)
            BDCLine.CopyFromLineNumber = CType(ValueOf(Row, "CopyFromLineNumber", String.Empty), String)
            BDCLine.Rule = CType(ValueOf(Row, "Rule", String.Empty), String)
            BDCLine.HeaderKey = CType(ValueOf(Row, "HeaderKey", False), Boolean)
            BDCLine.LoopStart = CType(ValueOf(Row, "LoopStart", False), Boolean)
            BDCLine.LoopEnd = CType(ValueOf(Row, "LoopEnd", False), Boolean)
            BDCList.Add(BDCLine)
        Next
        Return BDCList
    End Function

    Private Shared Function ValueOf(Row As DataRow, ColumnName As String, Fallback As Object) As Object
        If Row.Table.Columns.Contains(ColumnName) AndAlso Not IsDBNull(Row(ColumnName)) Then Return Row(ColumnName)
        Return Fallback
    End Function

    Public Property LineNum As Integer

    Public Property Program As String = String.Empty

    Public Property Dynpro As String = String.Empty

    ''' <summary>
    ''' "X" starts a new screen (Program and Dynpro), "T" marks the line whose FNam is the
    ''' transaction code.
    ''' </summary>
    Public Property DynBegin As String = String.Empty

    Public Property FNam As String = String.Empty

    Public Property FVal As String = String.Empty

    Public Property Table As String = String.Empty

    Public Property Field As String = String.Empty

    Public Property Text As String = String.Empty

    ''' <summary>
    ''' The value comes from a column of the Data sheet (named Header + LineNum).
    ''' </summary>
    Public Property DynamicField As Boolean

    Public Property Skip As Boolean

    Public Property SkipIfEmpty As Boolean

    Public Property FixedValue As Boolean

    ''' <summary>
    ''' LineNum of another line whose Data column gives this line's value; empty when unused.
    ''' </summary>
    Public Property CopyFromLineNumber As String = String.Empty

    Public Property Rule As String = String.Empty

    Public Property HeaderKey As Boolean

    Public Property LoopStart As Boolean

    Public Property LoopEnd As Boolean

    ''' <summary>
    ''' MemberwiseClone gives a shallow copy. Every property is a String or a value type, so setting
    ''' a property on the clone leaves the original unchanged.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

End Class
