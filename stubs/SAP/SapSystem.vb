' Stand-in for an SAP system (the ABAP server behind the SAP .NET Connector): clients, users, languages, T100 message
' texts, transactions with their screens, function modules and number ranges, all read from SapSystem.xml beside this
' assembly. Every answer is computed from the request and that data; numbers drawn from a number range are kept for
' the life of the process.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace SAP.Middleware.Connector

    Friend Class SapSession
        Friend User, Client, Language, DateFormat As String
    End Class

    Friend Class SapMessage
        Friend ReadOnly Type, Id, Number As String
        Friend ReadOnly V As String() = {"", "", "", ""}
        Friend Program As String = "", Dynpro As String = "", Field As String = ""

        Friend Sub New(Type As String, Id As String, Number As String, ParamArray V As String())
            Me.Type = Type
            Me.Id = Id
            Me.Number = Number
            V.CopyTo(Me.V, 0)
        End Sub
    End Class

    Friend Class SapSystem
        Private Shared _Current As SapSystem
        Private Shared ReadOnly Lock As New Object
        Private Const IgnoreCase = StringComparison.OrdinalIgnoreCase

        Friend Shared ReadOnly Property Current As SapSystem
            Get
                SyncLock Lock
                    If _Current Is Nothing Then
                        ' CodeBase, not Location: a test runner may run a shadow copy of this assembly.
                        Dim Folder = IO.Path.GetDirectoryName(New Uri(GetType(SapSystem).Assembly.CodeBase).LocalPath)
                        _Current = New SapSystem(XElement.Load(IO.Path.Combine(Folder, "SapSystem.xml")))
                    End If
                    Return _Current
                End SyncLock
            End Get
        End Property

        Private ReadOnly Root As XElement
        ''' <summary>The batch-input log: TCODE and MODE_VAL of each ABAP4_CALL_TRANSACTION, oldest first.</summary>
        Friend ReadOnly CallLog As New List(Of String())
        Private ReadOnly Structures As New Dictionary(Of String, RfcStructureMetadata)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly Functions As New Dictionary(Of String, RfcFunctionMetadata)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly Numbers As New Dictionary(Of String, Long)

        Private Sub New(Root As XElement)
            Me.Root = Root
            For Each s In Root.<Structures>.<Structure>
                Dim m As New RfcStructureMetadata(s.@name)
                For Each f In s.<Field>
                    Dim t = DataTypeOf(f)
                    m.Fields.Add(New RfcFieldMetadata(f.@name, t, LengthOf(f, t), Val(f.@decimals), If(f.@doc, ""), Nothing))
                Next
                Structures.Add(m.Name, m)
            Next
            For Each f In Root.<Functions>.<Function>
                Dim m As New RfcFunctionMetadata(f.@name) With {.Description = If(f.@description, ""), .Group = If(f.@group, ""),
                    .Handler = If(f.@handler, ""), .NumberRange = If(f.@numberRange, "")}
                For Each p In f.Elements.Where(Function(x) x.Name.LocalName <> "Exception")
                    Dim LineType = If(p.@structure Is Nothing, Nothing, Structures(p.@structure))
                    Dim Direction = CType([Enum].Parse(GetType(RfcDirection), If(p.Name.LocalName = "Table", "TABLES", p.Name.LocalName.ToUpper)), RfcDirection)
                    Dim t = If(Direction = RfcDirection.TABLES, RfcDataType.TABLE, If(LineType IsNot Nothing, RfcDataType.STRUCTURE, DataTypeOf(p)))
                    m.Parameters.Add(New RfcParameterMetadata(p.@name, t, LengthOf(p, t), Val(p.@decimals), If(p.@doc, ""), LineType,
                                                              Direction, p.@optional = "true", If(p.@default, ""), p))
                Next
                For Each x In f.<Exception>
                    m.Exceptions.Add(New RfcAbapExceptionMetadata(x.@name, If(x.@text, "")))
                Next
                Functions.Add(m.Name, m)
            Next
        End Sub

        Private Shared Function DataTypeOf(x As XElement) As RfcDataType
            Return CType([Enum].Parse(GetType(RfcDataType), If(x.@type, "CHAR")), RfcDataType)
        End Function

        Private Shared Function LengthOf(x As XElement, t As RfcDataType) As Integer
            If x.@length IsNot Nothing Then Return CInt(x.@length)
            Select Case t
                Case RfcDataType.DATE, RfcDataType.FLOAT : Return 8
                Case RfcDataType.TIME : Return 6
                Case RfcDataType.INT : Return 4
                Case RfcDataType.INT2 : Return 2
                Case RfcDataType.INT1 : Return 1
                Case Else : Return 0
            End Select
        End Function

        ' ---- Logon ----

        Friend Function Logon(d As RfcDestination) As SapSession
            Dim Client = d.Parameter(RfcConfigParameters.Client).Trim
            If Not Root.<Clients>.<Client>.Any(Function(c) c.@number = Client) Then
                Throw New RfcLogonException("Client " & Client & " is not available in this system")
            End If
            Dim UserName = d.Parameter(RfcConfigParameters.User).Trim
            Dim User = Root.<Users>.<User>.FirstOrDefault(Function(u) String.Equals(u.@name, UserName, IgnoreCase) AndAlso
                                                              u.@clients.Split(" "c).Contains(Client))
            ' Users belong to a client: an unknown user and a wrong password get the same answer.
            If User Is Nothing OrElse User.@password <> d.Parameter(RfcConfigParameters.Password) Then
                ' Failed logons are not counted here, so a user is never locked, unlike SAP, which
                ' locks a user after a set number of failed password attempts.
                Throw New RfcLogonException("Name or password is incorrect (repeat logon)")
            End If
            Dim Lang = d.Parameter(RfcConfigParameters.Language).Trim.ToUpper
            If Lang = "" Then Lang = If(User.@language, "E")
            Dim Language = Root.<Languages>.<Language>.FirstOrDefault(Function(l) l.@sap = Lang OrElse l.@iso = Lang)
            If Language Is Nothing Then Throw New RfcLogonException("Select one of the installed languages")
            Return New SapSession With {.User = User.@name, .Client = Client, .Language = Language.@sap,
                                        .DateFormat = If(User.@dateFormat, "DD.MM.YYYY")}
        End Function

        ' ---- Function modules ----

        Friend Function GetFunctionMetadata(Name As String) As RfcFunctionMetadata
            Dim m As RfcFunctionMetadata = Nothing
            If Not Functions.TryGetValue(If(Name, "").Trim, m) Then
                Throw New RfcAbapException("FU_NOT_FOUND", "Function module " & Name & " is not available")
            End If
            Return m
        End Function

        Friend Sub Invoke(f As RfcFunction, s As SapSession)
            For i = 0 To f.Elements.Count - 1
                Dim p = CType(f.Elements(i), RfcParameterMetadata)
                If p.Direction = RfcDirection.EXPORT OrElse f.Supplied.Contains(p.Name) OrElse Not f.IsInitial(i) Then Continue For
                If Not p.Optional Then
                    Throw New RfcAbapRuntimeException("CALL_FUNCTION_PARM_MISSING: mandatory parameter " & p.Name & " of function module " & f.Metadata.Name & " was not supplied")
                End If
                If p.DefaultValue <> "" Then f.SetValue(p.Name, DefaultOf(p.DefaultValue, s))
            Next
            Select Case f.Metadata.Handler
                Case "CallTransaction" : CallTransaction(f, s)
                Case "Record" : Record(f, s)
                Case "ReadTable" : ReadTable(f)
                Case "FunctionSearch" : FunctionSearch(f)
                Case Else : RunDefinition(f, s)
            End Select
        End Sub

        Private Shared Function DefaultOf(Value As String, s As SapSession) As String
            Select Case Value.ToUpper
                Case "SY-DATUM" : Return Date.Today.ToString("yyyyMMdd")
                Case "SY-UNAME" : Return s.User
                Case "SY-LANGU" : Return s.Language
                Case "SPACE" : Return ""
                Case Else : Return Value.Trim("'"c)
            End Select
        End Function

        ''' <summary>
        ''' The counter starts again at the range's from value in each new process, unlike an SAP
        ''' number range, whose current level is stored in the database and survives a restart.
        ''' </summary>
        Private Function NextNumber(Range As String) As String
            SyncLock Numbers
                Dim n As Long
                If Not Numbers.TryGetValue(Range, n) Then n = CLng(Root.<NumberRanges>.<NumberRange>.First(Function(x) x.@name = Range).@from)
                Numbers(Range) = n + 1
                Return n.ToString
            End SyncLock
        End Function

        ''' <summary>Replaces each {key} in the text by Resolve(key).</summary>
        Private Shared Function Eval(Text As String, Resolve As Func(Of String, String)) As String
            Return Regex.Replace(If(Text, ""), "\{([^{}]+)\}", Function(m) Resolve(m.Groups(1).Value))
        End Function

        ''' <summary>
        ''' A function module defined only in the data file: mandatory inputs were checked in Invoke; a number is drawn
        ''' from its number range, then every output with a value expression (value="..." or Set field="..." value="...")
        ''' is computed from the inputs.
        ''' </summary>
        Private Sub RunDefinition(f As RfcFunction, s As SapSession)
            Dim Number = If(f.Metadata.NumberRange = "", "", NextNumber(f.Metadata.NumberRange))
            Dim Resolve =
                Function(Key As String, Row As RfcStructureValue, RowNumber As Integer) As String
                    If Key = "number" Then Return Number
                    If Key = "today" Then Return Date.Today.ToString("yyyyMMdd")
                    If Key = "user" Then Return s.User
                    If Key = "row" Then Return RowNumber.ToString
                    If Key.StartsWith("count:") Then Return f.GetTable(Key.Substring(6)).RowCount.ToString
                    Dim Parts = Key.Substring(Key.IndexOf(":"c) + 1).Split("-"c)
                    If Key.StartsWith("sum:") Then
                        Return CType(f.GetTable(Parts(0)), RfcTableValue).Rows.Sum(Function(r) CDec(r.GetValue(Parts(1)))).ToString(CultureInfo.InvariantCulture)
                    End If
                    If Row IsNot Nothing AndAlso Row.Elements.Any(Function(e) String.Equals(e.Name, Key, IgnoreCase)) Then Return Row.GetString(Key)
                    If Parts.Length = 2 Then Return f.GetStructure(Parts(0)).GetString(Parts(1))
                    Return f.GetString(Key)
                End Function
            For Each p In f.Metadata.Parameters.Where(Function(x) x.Direction <> RfcDirection.IMPORT)
                If p.Definition.@value IsNot Nothing Then f.SetValue(p.Name, Eval(p.Definition.@value, Function(k) Resolve(k, Nothing, 0)))
                For Each x In p.Definition.<Set>
                    If p.DataType = RfcDataType.TABLE Then
                        Dim Rows = CType(f.GetTable(p.Name), RfcTableValue).Rows
                        For r = 0 To Rows.Count - 1
                            Dim Row = Rows(r), RowNumber = r + 1
                            Row.SetValue(x.@field, Eval(x.@value, Function(k) Resolve(k, Row, RowNumber)))
                        Next
                    Else
                        f.GetStructure(p.Name).SetValue(x.@field, Eval(x.@value, Function(k) Resolve(k, Nothing, 0)))
                    End If
                Next
            Next
        End Sub

        ' ---- Transactions (batch input) ----

        Private Function FindTransaction(Code As String) As XElement
            Return Root.<Transactions>.<Transaction>.FirstOrDefault(Function(t) String.Equals(t.@code, Code.Trim, IgnoreCase))
        End Function

        Private Shared Function BaseName(FieldName As String) As String
            ' Table-control fields carry a line index, e.g. RV45A-MABNR(01).
            Return Regex.Replace(FieldName.Trim, "\(\d+\)$", "")
        End Function

        Private Shared Function SameDynpro(a As String, b As String) As Boolean
            Dim x, y As Integer
            Return If(Integer.TryParse(a, x) AndAlso Integer.TryParse(b, y), x = y, a = b)
        End Function

        ''' <summary>
        ''' Walks batch-input lines (PROGRAM, DYNPRO, DYNBEGIN, FNAM, FVAL) over the transaction's screens, in the order
        ''' the transaction shows them (a screen marked repeat may follow itself). The first fault ends the run with an
        ''' E message naming it; when all screens were filled, the posting draws a number and gives its S message.
        ''' </summary>
        Private Function RunTransaction(Tcode As String, Lines As List(Of String()), s As SapSession) As SapMessage
            Dim Tx = FindTransaction(Tcode)
            If Tx Is Nothing Then Return New SapMessage("E", "00", "343", Tcode.Trim)
            Dim Screens = Tx.<Screen>.ToList
            Dim Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim Pos = 0, i = 0
            Dim Previous As XElement = Nothing
            While i < Lines.Count
                Dim Program = Lines(i)(0), Dynpro = Lines(i)(1), DynBegin = Lines(i)(2)
                i += 1
                If DynBegin <> "X" Then Continue While
                Dim Scr = Screens.FirstOrDefault(Function(x) String.Equals(x.@program, Program, IgnoreCase) AndAlso SameDynpro(x.@dynpro, Dynpro))
                If Scr Is Nothing Then Return New SapMessage("E", "00", "345", Program, Dynpro, Tx.@code)
                If Pos < Screens.Count AndAlso Scr Is Screens(Pos) Then
                    Pos += 1
                ElseIf Not (Scr Is Previous AndAlso Scr.@repeat = "true") Then
                    ' After the last screen the transaction is complete: further data is not used.
                    If Pos = Screens.Count Then Exit While
                    Return New SapMessage("E", "00", "344", Screens(Pos).@program, Screens(Pos).@dynpro) With {.Program = Program, .Dynpro = Dynpro}
                End If
                Previous = Scr
                Dim Entered As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                While i < Lines.Count AndAlso Lines(i)(2) <> "X"
                    Dim FNam = Lines(i)(3).Trim, FVal = Lines(i)(4).Trim
                    i += 1
                    If Lines(i - 1)(2) = "T" OrElse FNam.StartsWith("BDC_", IgnoreCase) Then Continue While
                    Dim Fld = Scr.<Field>.FirstOrDefault(Function(x) String.Equals(BaseName(x.@name), BaseName(FNam), IgnoreCase))
                    Dim Fault = If(Fld Is Nothing, New SapMessage("E", "00", "349", FNam, Program, Dynpro), CheckValue(Fld, FVal, s))
                    If Fault IsNot Nothing Then
                        Fault.Program = Program : Fault.Dynpro = Dynpro : Fault.Field = FNam
                        Return Fault
                    End If
                    Entered(BaseName(FNam)) = FVal
                End While
                For Each Fld In Scr.<Field>.Where(Function(x) x.@required = "true")
                    Dim v As String = Nothing
                    If Not Entered.TryGetValue(BaseName(Fld.@name), v) OrElse v = "" Then
                        Return New SapMessage("E", "00", "055", Fld.@name) With {.Program = Program, .Dynpro = Dynpro, .Field = Fld.@name}
                    End If
                Next
                For Each e In Entered
                    Values(e.Key) = e.Value
                Next
            End While
            If Pos < Screens.Count Then Return New SapMessage("E", "00", "344", Screens(Pos).@program, Screens(Pos).@dynpro)

            Dim Posting = Tx.<Posting>.First
            Dim Number = NextNumber(Posting.@numberRange)
            Dim Resolve =
                Function(Key As String) As String
                    If Key = "number" Then Return Number
                    Dim Name = Key.Split(":"c)(0), v As String = Nothing
                    If Not Values.TryGetValue(Name, v) Then Return ""
                    If Key.EndsWith(":text") Then
                        ' The text of the allowed value entered, e.g. "Standard Order" for OR.
                        Dim Allowed = Tx...<Field>.Where(Function(x) String.Equals(BaseName(x.@name), Name, IgnoreCase)).<Value>.
                            FirstOrDefault(Function(x) String.Equals(x.@key, v, IgnoreCase))
                        If Allowed?.@text IsNot Nothing Then Return Allowed.@text
                    End If
                    Return v
                End Function
            Return New SapMessage("S", Posting.@class, Posting.@number, Eval(Posting.@v1, Resolve), Eval(Posting.@v2, Resolve),
                                  Eval(Posting.@v3, Resolve), Eval(Posting.@v4, Resolve)) With {.Program = Previous.@program, .Dynpro = Previous.@dynpro}
        End Function

        ''' <summary>Checks an entered value against the screen field's type, length and allowed values.</summary>
        Private Shared Function CheckValue(Fld As XElement, v As String, s As SapSession) As SapMessage
            If v = "" Then Return Nothing
            Dim Name = Fld.@name
            Select Case If(Fld.@type, "CHAR")
                Case "DATE"
                    Dim d As Date
                    If Not Date.TryParseExact(v, s.DateFormat.Replace("DD", "dd").Replace("YYYY", "yyyy"), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                        Return New SapMessage("E", "00", "089", v, Name, s.DateFormat)
                    End If
                Case "NUMC"
                    If Not v.All(Function(c) Char.IsDigit(c)) Then Return New SapMessage("E", "00", "089", v, Name, "digits only")
                Case "DEC"
                    Dim n As Decimal
                    If Not Decimal.TryParse(v, NumberStyles.Number, CultureInfo.InvariantCulture, n) AndAlso
                       Not Decimal.TryParse(v, NumberStyles.Number, CultureInfo.CurrentCulture, n) Then
                        Return New SapMessage("E", "00", "089", v, Name, "number")
                    End If
            End Select
            If Fld.@length IsNot Nothing AndAlso v.Length > CInt(Fld.@length) Then
                Return New SapMessage("E", "00", "089", v, Name, "max. " & Fld.@length & " characters")
            End If
            If Fld.<Value>.Any AndAlso Not Fld.<Value>.Any(Function(x) String.Equals(x.@key, v, IgnoreCase)) Then
                Return New SapMessage("E", "00", "058", v, Name)
            End If
            Return Nothing
        End Function

        Private Shared Function BdcLines(Table As IRfcTable) As List(Of String())
            Return CType(Table, RfcTableValue).Rows.Select(Function(r) New String() {r.GetString("PROGRAM"), r.GetString("DYNPRO"),
                r.GetString("DYNBEGIN"), r.GetString("FNAM"), r.GetString("FVAL")}).ToList
        End Function

        Private Shared Sub WriteMessage(Table As IRfcTable, Tcode As String, m As SapMessage, s As SapSession)
            Table.Append(1)
            Table.SetValue("TCODE", Tcode.Trim.ToUpper)
            Table.SetValue("DYNAME", m.Program)
            Table.SetValue("DYNUMB", m.Dynpro)
            Table.SetValue("MSGTYP", m.Type)
            Table.SetValue("MSGSPRA", s.Language)
            Table.SetValue("MSGID", m.Id)
            Table.SetValue("MSGNR", m.Number)
            For i = 0 To 3
                Table.SetValue("MSGV" & (i + 1), m.V(i))
            Next
            Table.SetValue("FLDNAME", m.Field)
        End Sub

        ''' <summary>ABAP4_CALL_TRANSACTION: TCODE, MODE_VAL and USING_TAB in; MESS_TAB (one message) and SUBRC out.</summary>
        Private Sub CallTransaction(f As RfcFunction, s As SapSession)
            ' In-process there are no screens to show, so MODE_VAL "A" and "E" run like "N"; the log keeps what was asked.
            CallLog.Add({f.GetString("TCODE"), f.GetString("MODE_VAL")})
            ' UPDATE_VAL is never read, and MESS_TAB gets one row per call, unlike
            ' ABAP4_CALL_TRANSACTION in SAP, which honours the update mode and can return several
            ' messages from one run.
            Dim m = RunTransaction(f.GetString("TCODE"), BdcLines(f.GetTable("USING_TAB")), s)
            f.SetValue("SUBRC", If(m.Type = "E", 1001, 0))
            WriteMessage(f.GetTable("MESS_TAB"), f.GetString("TCODE"), m, s)
        End Sub

        ''' <summary>
        ''' The recorder: plays the transaction with the entries the data file gives as recorded (recorded="..."), returns
        ''' them as batch-input lines (with each field's label) and the messages the run gave.
        ''' </summary>
        Private Sub Record(f As RfcFunction, s As SapSession)
            Dim Tcode = f.GetString("TCODE").Trim.ToUpper
            Dim Tx = FindTransaction(Tcode)
            If Tx Is Nothing Then Throw New RfcAbapException("TRANSACTION_NOT_FOUND", "Transaction " & Tcode & " does not exist")
            Dim Lines As New List(Of String())
            Dim Labels As New List(Of String)
            For Each Scr In Tx.<Screen>
                Dim Recorded = Scr.<Field>.Where(Function(x) x.@recorded IsNot Nothing).ToList
                Lines.Add({Scr.@program, Scr.@dynpro, "X", "", ""}) : Labels.Add("")
                If Recorded.Count > 0 Then Lines.Add({"", "", "", "BDC_CURSOR", Recorded.Last.@name}) : Labels.Add("")
                Lines.Add({"", "", "", "BDC_OKCODE", Scr.@okcode}) : Labels.Add("")
                For Each Fld In Recorded
                    Lines.Add({"", "", "", Fld.@name, Fld.@recorded}) : Labels.Add(Fld.@label)
                Next
            Next
            Dim Table = f.GetTable("DYNPROTAB")
            For i = 0 To Lines.Count - 1
                Table.Append(1)
                Table.SetValue("PROGRAM", Lines(i)(0))
                Table.SetValue("DYNPRO", Lines(i)(1))
                Table.SetValue("DYNBEGIN", Lines(i)(2))
                Table.SetValue("FNAM", Lines(i)(3))
                Table.SetValue("FVAL", Lines(i)(4))
                Table.SetValue("FIELDTEXT", Labels(i))
            Next
            WriteMessage(f.GetTable("MESSTAB"), Tcode, RunTransaction(Tcode, Lines, s), s)
        End Sub

        ' ---- Tables and the function library ----

        ''' <summary>RFC_READ_TABLE on T100 (the Messages of the data file); OPTIONS hold conditions FIELD = 'value' joined by AND.</summary>
        Private Sub ReadTable(f As RfcFunction)
            Dim TableName = f.GetString("QUERY_TABLE").Trim.ToUpper
            If TableName <> "T100" Then Throw New RfcAbapException("TABLE_NOT_AVAILABLE", "Table " & TableName & " is not available")
            Dim Meta = Structures("T100")
            ' Only = comparisons joined by AND pass the match below, unlike RFC_READ_TABLE in SAP,
            ' which hands OPTIONS on as an Open SQL WHERE clause that may also use other
            ' operators, OR and LIKE.
            Dim Where = String.Join(" ", CType(f.GetTable("OPTIONS"), RfcTableValue).Rows.Select(Function(r) r.GetString("TEXT")))
            Dim Parsed = Regex.Match(Where, "^\s*(?:(\w+)\s*=\s*'((?:[^']|'')*)'(?:\s+AND\s+(?=\w)|\s*$))*$", RegexOptions.IgnoreCase)
            If Not Parsed.Success Then Throw New RfcAbapException("OPTION_NOT_VALID", "Selection criteria are not valid")
            Dim Conditions As New List(Of KeyValuePair(Of String, String))
            For c = 0 To Parsed.Groups(1).Captures.Count - 1
                Dim Name = Parsed.Groups(1).Captures(c).Value.ToUpper
                If Not Meta.Fields.Any(Function(x) x.Name = Name) Then Throw New RfcAbapException("OPTION_NOT_VALID", "Field " & Name & " is not in table T100")
                Conditions.Add(New KeyValuePair(Of String, String)(Name, Parsed.Groups(2).Captures(c).Value.Replace("''", "'")))
            Next
            ' FIELDS is only read here, unlike RFC_READ_TABLE in SAP, which writes back each
            ' returned field's offset, length, type and text so that a caller can cut WA apart.
            Dim Wanted = CType(f.GetTable("FIELDS"), RfcTableValue).Rows.Select(Function(r) r.GetString("FIELDNAME").Trim.ToUpper).ToList
            Dim Fields = If(Wanted.Count = 0, Meta.Fields, Wanted.Select(
                Function(n)
                    Dim Fld = Meta.Fields.FirstOrDefault(Function(x) x.Name = n)
                    If Fld Is Nothing Then Throw New RfcAbapException("FIELD_NOT_VALID", "Field " & n & " is not in table T100")
                    Return Fld
                End Function).ToList)
            Dim Delimiter = f.GetString("DELIMITER")
            Dim Data = f.GetTable("DATA")
            ' ROWSKIPS and ROWCOUNT are not read, so every matching message is returned, unlike
            ' RFC_READ_TABLE in SAP, which skips and limits rows by them.
            For Each m In Root.<Messages>.<Message>
                Dim Row As New Dictionary(Of String, String) From {{"SPRSL", m.@language}, {"ARBGB", m.@class}, {"MSGNR", m.@number}, {"TEXT", m.@text}}
                If Conditions.All(Function(c) Row(c.Key) = c.Value) Then
                    Data.Append(1)
                    Data.SetValue("WA", String.Join(Delimiter, Fields.Select(Function(x) Row(x.Name).PadRight(x.NucLength))))
                End If
            Next
        End Sub

        ''' <summary>RFC_FUNCTION_SEARCH: function modules whose name matches FUNCNAME (* for any text); none gives an empty table.</summary>
        Private Sub FunctionSearch(f As RfcFunction)
            ' Only FUNCNAME filters the list, and STEXT is the same whatever LANGUAGE is passed,
            ' unlike RFC_FUNCTION_SEARCH in SAP, which also filters by GROUPNAME and gives short
            ' texts in the requested language.
            Dim Pattern = "^" & Regex.Escape(f.GetString("FUNCNAME").Trim.ToUpper).Replace("\*", ".*") & "$"
            Dim Table = f.GetTable("FUNCTIONS")
            For Each m In Functions.Values.Where(Function(x) Regex.IsMatch(x.Name, Pattern))
                Table.Append(1)
                Table.SetValue("FUNCNAME", m.Name)
                Table.SetValue("GROUPNAME", m.Group)
                Table.SetValue("STEXT", m.Description)
            Next
        End Sub
    End Class

End Namespace
