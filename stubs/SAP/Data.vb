' Stand-in for the SAP .NET Connector (sapnco): the data containers of a function call (parameters, structures,
' tables, fields). Values are held in the field's ABAP type; values set as text are converted as the connector does.
Imports System.Globalization

Namespace SAP.Middleware.Connector

    Public Interface IRfcDataContainer
        Sub SetValue(name As String, value As Object)
        Function GetValue(name As String) As Object
        Function GetString(name As String) As String
    End Interface

    ''' <summary>A field of a structure or table line; ToString gives its value.</summary>
    Public Interface IRfcField
    End Interface

    Public Interface IRfcStructure
        Inherits IRfcDataContainer
        Default ReadOnly Property Item(name As String) As IRfcField
    End Interface

    Public Interface IRfcTable
        Inherits IRfcDataContainer
        Default ReadOnly Property Item(index As Integer) As IRfcStructure
        ReadOnly Property RowCount As Integer
        Property CurrentIndex As Integer
        ''' <summary>Adds lines at the end; the first new line becomes the current one.</summary>
        Sub Append(lines As Integer)
        ''' <summary>Line number index of the table.</summary>
        Function GetStructure(index As Integer) As IRfcStructure
    End Interface

    Public Interface IRfcFunction
        Inherits IRfcDataContainer
        ReadOnly Property Metadata As RfcFunctionMetadata
        Function GetStructure(name As String) As IRfcStructure
        Function GetTable(name As String) As IRfcTable
        Sub Invoke(destination As RfcDestination)
    End Interface

    ''' <summary>Values of a list of elements (the parameters of a function, or the fields of a structure).</summary>
    Friend Class RfcContainer
        Implements IRfcDataContainer

        Friend ReadOnly Elements As IReadOnlyList(Of RfcElementMetadata)
        Friend ReadOnly Values As Object()
        ' Elements the caller set or opened.
        Friend ReadOnly Supplied As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly ContainerName As String

        Friend Sub New(ContainerName As String, Elements As IReadOnlyList(Of RfcElementMetadata))
            Me.ContainerName = ContainerName
            Me.Elements = Elements
            ReDim Values(Elements.Count - 1)
            For i = 0 To Elements.Count - 1
                Values(i) = InitialValue(Elements(i))
            Next
        End Sub

        Friend Function IndexOf(name As String) As Integer
            For i = 0 To Elements.Count - 1
                If String.Equals(Elements(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New RfcInvalidParameterException("Element " & name & " of container metadata " & ContainerName & " unknown")
        End Function

        Public Sub SetValue(name As String, value As Object) Implements IRfcDataContainer.SetValue
            Dim i = IndexOf(name)
            Values(i) = Convert(Elements(i), value)
            Supplied.Add(Elements(i).Name)
        End Sub

        Public Function GetValue(name As String) As Object Implements IRfcDataContainer.GetValue
            Return Values(IndexOf(name))
        End Function

        Public Function GetString(name As String) As String Implements IRfcDataContainer.GetString
            Return AsString(Values(IndexOf(name)))
        End Function

        Friend Function IsInitial(index As Integer) As Boolean
            Select Case Elements(index).DataType
                Case RfcDataType.TABLE
                    Return CType(Values(index), RfcTableValue).RowCount = 0
                Case RfcDataType.STRUCTURE
                    Dim s = CType(Values(index), RfcStructureValue)
                    Return Enumerable.Range(0, s.Values.Length).All(Function(i) s.IsInitial(i))
                Case Else
                    Return AsString(Values(index)) = AsString(InitialValue(Elements(index)))
            End Select
        End Function

        Friend Shared Function InitialValue(e As RfcElementMetadata) As Object
            Select Case e.DataType
                Case RfcDataType.STRUCTURE : Return New RfcStructureValue(e.LineType)
                Case RfcDataType.TABLE : Return New RfcTableValue(e.LineType)
                Case RfcDataType.NUM : Return New String("0"c, e.NucLength)
                Case RfcDataType.DATE : Return "0000-00-00"
                Case RfcDataType.TIME : Return "00:00:00"
                Case RfcDataType.INT, RfcDataType.INT1, RfcDataType.INT2 : Return 0
                Case RfcDataType.BCD : Return 0D
                Case RfcDataType.FLOAT : Return 0.0
                Case Else : Return String.Empty
            End Select
        End Function

        ''' <summary>Converts a value (usually text) to the element's type, or throws RfcTypeConversionException.</summary>
        Friend Shared Function Convert(e As RfcElementMetadata, value As Object) As Object
            Dim s As String = If(value Is Nothing, "", If(TypeOf value Is IFormattable, CType(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture), value.ToString))
            Dim Fail = New RfcTypeConversionException("Cannot convert '" & s & "' to " & e.DataType.ToString & " field " & e.Name)
            Select Case e.DataType
                Case RfcDataType.CHAR
                    s = s.TrimEnd()
                    Return If(s.Length > e.NucLength, s.Substring(0, e.NucLength), s)
                Case RfcDataType.NUM
                    s = s.Trim()
                    If s.Length > e.NucLength OrElse Not s.All(Function(c) Char.IsDigit(c)) Then Throw Fail
                    Return s.PadLeft(e.NucLength, "0"c)
                Case RfcDataType.DATE, RfcDataType.TIME
                    Dim IsDate = e.DataType = RfcDataType.DATE
                    Dim Shown = If(IsDate, "yyyy-MM-dd", "HH:mm:ss")
                    If TypeOf value Is Date Then Return CDate(value).ToString(Shown, CultureInfo.InvariantCulture)
                    s = s.Trim()
                    If s.Replace("0", "").Replace("-", "").Replace(":", "") = "" Then Return InitialValue(e)
                    Dim d As Date
                    If Not Date.TryParseExact(s, If(IsDate, {"yyyyMMdd", "yyyy-MM-dd"}, {"HHmmss", "HH:mm:ss"}), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Throw Fail
                    Return d.ToString(Shown, CultureInfo.InvariantCulture)
                Case RfcDataType.INT, RfcDataType.INT1, RfcDataType.INT2, RfcDataType.BCD, RfcDataType.FLOAT
                    Dim n As Decimal = 0
                    ' Text is parsed as Decimal even for FLOAT, so a value beyond Decimal's range,
                    ' such as "1E300", is refused here although an ABAP float field can hold it.
                    If s.Trim() <> "" AndAlso Not Decimal.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, n) AndAlso
                       Not Decimal.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, n) Then Throw Fail
                    Select Case e.DataType
                        Case RfcDataType.BCD : Return Math.Round(n, e.Decimals, MidpointRounding.AwayFromZero)
                        Case RfcDataType.FLOAT : Return CDbl(n)
                        Case Else
                            If n <> Math.Truncate(n) Then Throw Fail
                            ' INT1 and INT2 are kept as Integer with no range check, so 300 is
                            ' accepted for an INT1 field, although the ABAP type INT1 only holds 0
                            ' to 255.
                            Return CInt(n)
                    End Select
                Case RfcDataType.STRUCTURE, RfcDataType.TABLE
                    Throw Fail
                Case Else
                    Return s
            End Select
        End Function

        Friend Shared Function AsString(v As Object) As String
            If TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Return If(v Is Nothing, "", v.ToString)
        End Function
    End Class

    Friend Class RfcStructureValue
        Inherits RfcContainer
        Implements IRfcStructure

        Friend Sub New(Metadata As RfcStructureMetadata)
            MyBase.New(Metadata.Name, Metadata.Fields)
        End Sub

        Default Public ReadOnly Property Item(name As String) As IRfcField Implements IRfcStructure.Item
            Get
                Return New RfcFieldValue(Me, IndexOf(name))
            End Get
        End Property
    End Class

    Friend Class RfcFieldValue
        Implements IRfcField
        Private ReadOnly Container As RfcContainer
        Private ReadOnly Index As Integer

        Friend Sub New(Container As RfcContainer, Index As Integer)
            Me.Container = Container
            Me.Index = Index
        End Sub

        Public Overrides Function ToString() As String
            Return RfcContainer.AsString(Container.Values(Index))
        End Function
    End Class

    Friend Class RfcTableValue
        Implements IRfcTable
        Private ReadOnly LineType As RfcStructureMetadata
        Friend ReadOnly Rows As New List(Of RfcStructureValue)
        Private _CurrentIndex As Integer = -1

        Friend Sub New(LineType As RfcStructureMetadata)
            Me.LineType = LineType
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As IRfcStructure Implements IRfcTable.Item
            Get
                Return Rows(index)
            End Get
        End Property

        Public Function GetStructure(index As Integer) As IRfcStructure Implements IRfcTable.GetStructure
            Return Rows(index)
        End Function

        Public ReadOnly Property RowCount As Integer Implements IRfcTable.RowCount
            Get
                Return Rows.Count
            End Get
        End Property

        Public Property CurrentIndex As Integer Implements IRfcTable.CurrentIndex
            Get
                Return _CurrentIndex
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Rows.Count Then Throw New ArgumentOutOfRangeException("CurrentIndex", "Line " & value & " of table " & LineType.Name & " does not exist")
                _CurrentIndex = value
            End Set
        End Property

        Public Sub Append(lines As Integer) Implements IRfcTable.Append
            For i = 1 To lines
                Rows.Add(New RfcStructureValue(LineType))
            Next
            If lines > 0 Then _CurrentIndex = Rows.Count - lines
        End Sub

        Private ReadOnly Property Current As RfcStructureValue
            Get
                If _CurrentIndex < 0 Then Throw New InvalidOperationException("Table " & LineType.Name & " has no current line")
                Return Rows(_CurrentIndex)
            End Get
        End Property

        Public Sub SetValue(name As String, value As Object) Implements IRfcDataContainer.SetValue
            Current.SetValue(name, value)
        End Sub

        Public Function GetValue(name As String) As Object Implements IRfcDataContainer.GetValue
            Return Current.GetValue(name)
        End Function

        Public Function GetString(name As String) As String Implements IRfcDataContainer.GetString
            Return Current.GetString(name)
        End Function
    End Class

    Friend Class RfcFunction
        Inherits RfcContainer
        Implements IRfcFunction

        Public ReadOnly Property Metadata As RfcFunctionMetadata Implements IRfcFunction.Metadata

        Friend Sub New(Metadata As RfcFunctionMetadata)
            MyBase.New(Metadata.Name, Metadata.Parameters)
            Me.Metadata = Metadata
        End Sub

        Public Function GetStructure(name As String) As IRfcStructure Implements IRfcFunction.GetStructure
            Dim v = Values(IndexOf(name))
            If TypeOf v IsNot RfcStructureValue Then Throw New RfcInvalidParameterException("Parameter " & name & " is not a structure")
            Supplied.Add(name)
            Return v
        End Function

        Public Function GetTable(name As String) As IRfcTable Implements IRfcFunction.GetTable
            Dim v = Values(IndexOf(name))
            If TypeOf v IsNot RfcTableValue Then Throw New RfcInvalidParameterException("Parameter " & name & " is not a table")
            Supplied.Add(name)
            Return v
        End Function

        Public Sub Invoke(destination As RfcDestination) Implements IRfcFunction.Invoke
            SapSystem.Current.Invoke(Me, destination.Logon())
        End Sub
    End Class

End Namespace
