' Stands in for Microsoft.Office.Interop.Excel: Workbook, Sheets, Names and Name.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbook
        Implements WorkbookEvents_Event

        Private Event WbActivate As WorkbookEvents_ActivateEventHandler Implements WorkbookEvents_Event.Activate
        Private Event WbDeactivate As WorkbookEvents_DeactivateEventHandler Implements WorkbookEvents_Event.Deactivate

        Friend ReadOnly SheetList As New List(Of Worksheet)
        ' Names of both scopes, in the order they were made.
        Friend ReadOnly NameList As New List(Of Name)
        Friend Active As Worksheet
        Friend IsReadOnly As Boolean
        Private File As String
        Private BookName As String

        Friend Sub New(app As Application, name As String)
            Application = app
            BookName = name
            Worksheets = New Sheets(Me)
            Names = New Names(Me, Nothing)
            CustomDocumentProperties = New DocumentProperties()
            CustomXMLParts = New CustomXMLParts()
        End Sub

        Public ReadOnly Property Application As Application
        Public ReadOnly Property Worksheets As Sheets
        Public ReadOnly Property Names As Names
        ''' <summary>A DocumentProperties (typed Object as in the real interop).</summary>
        Public ReadOnly Property CustomDocumentProperties As Object
        Public ReadOnly Property CustomXMLParts As CustomXMLParts

        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return BookName
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return If(File, BookName)
            End Get
        End Property

        ''' <summary>The folder of the file, "" while the book has none.</summary>
        Public ReadOnly Property Path As String
            Get
                Return If(File Is Nothing, "", IO.Path.GetDirectoryName(File))
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Active
            End Get
        End Property

        Public Sub Activate()
            Application.ActivateBook(Me)
        End Sub

        ''' <summary>Writes the book to its file (a book never saved goes to the current folder as Name.xlsx).</summary>
        Public Sub Save()
            If IsReadOnly Then Throw New InvalidOperationException(BookName & " is read-only.")
            SaveAs(If(File, IO.Path.Combine(Environment.CurrentDirectory, BookName & ".xlsx")))
        End Sub

        ''' <summary>Writes an .xlsx package whatever the FileFormat; the book then carries the new name.</summary>
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            Dim full = XlsxFile.FullPath(CStr(Filename))
            XlsxFile.Save(Me, full)
            SetFile(full)
            IsReadOnly = False
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            Application.CloseBook(Me, TypeOf SaveChanges Is Boolean AndAlso CBool(SaveChanges))
        End Sub

        Friend Sub SetFile(full As String)
            File = full
            BookName = IO.Path.GetFileName(full)
        End Sub

        Friend Sub RaiseActivate()
            RaiseEvent WbActivate()
        End Sub

        Friend Sub RaiseDeactivate()
            RaiseEvent WbDeactivate()
        End Sub

        Friend Function SheetByName(name As String) As Worksheet
            Return SheetList.Find(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>"Data", or "Data (2)" and so on when the name is taken.</summary>
        Friend Function FreeSheetName(name As String) As String
            Dim free = name
            Dim n = 1
            While SheetByName(free) IsNot Nothing
                n += 1
                free = name & " (" & n & ")"
            End While
            Return free
        End Function

        ''' <summary>The name of this scope (Nothing: workbook) and this bare name, or Nothing.</summary>
        Friend Function FindName(scope As Worksheet, localName As String) As Name
            Return NameList.Find(Function(n) n.Scope Is scope AndAlso String.Equals(n.LocalName, localName, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The range a reference like "=Data!$E$1" or "'My data'!A1:B2" points at; Nothing for #REF or an unknown sheet.</summary>
        Friend Function ResolveReference(reference As String) As Range
            Dim text = reference.TrimStart("="c)
            Dim bang = text.LastIndexOf("!"c)
            If bang < 0 Then Return Nothing
            Dim sheet = SheetByName(Worksheet.UnquoteName(text.Substring(0, bang)))
            Dim box = Worksheet.ParseAddress(text.Substring(bang + 1))
            If sheet Is Nothing OrElse box Is Nothing Then Return Nothing
            Return New Range(sheet, box(0), box(1), box(2), box(3))
        End Function

    End Class

    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly Book As Workbook

        Friend Sub New(book As Workbook)
            Me.Book = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Book.SheetList.Count
            End Get
        End Property

        ''' <summary>By name or by 1-based index; an unknown name throws.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    Dim sheet = Book.SheetByName(CStr(Index))
                    If sheet Is Nothing Then Throw New System.Runtime.InteropServices.COMException("Invalid index: no sheet " & CStr(Index) & ".")
                    Return sheet
                End If
                Return Book.SheetList(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>A new sheet "SheetN" before the active sheet; it becomes the active sheet.</summary>
        Public Function Add() As Worksheet
            Dim n = Book.SheetList.Count + 1
            While Book.SheetByName("Sheet" & n) IsNot Nothing
                n += 1
            End While
            Dim sheet As New Worksheet(Book, "Sheet" & n)
            Book.SheetList.Insert(If(Book.Active Is Nothing, Book.SheetList.Count, Book.SheetList.IndexOf(Book.Active)), sheet)
            Book.Active = sheet
            Return sheet
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Book.SheetList.ToList().GetEnumerator()
        End Function

    End Class

    ''' <summary>The names of a workbook (all of them) or of one sheet (those scoped to it).</summary>
    Public Class Names
        Implements IEnumerable

        Private ReadOnly Book As Workbook
        Private ReadOnly Scope As Worksheet

        Friend Sub New(book As Workbook, scope As Worksheet)
            Me.Book = book
            Me.Scope = scope
        End Sub

        ''' <summary>"Data!Header12" makes a name scoped to sheet Data; a bare name gets the scope of this collection.
        ''' RefersTo is a Range or a reference like "=Data!$E$1". An existing name of that scope is redefined.</summary>
        Public Function Add(Name As String, RefersTo As Object) As Name
            Dim scope = Me.Scope
            Dim localName = Name
            Dim bang = Name.LastIndexOf("!"c)
            If bang >= 0 Then
                scope = Book.SheetByName(Worksheet.UnquoteName(Name.Substring(0, bang)))
                If scope Is Nothing Then Throw New System.Runtime.InteropServices.COMException("No sheet for the name " & Name & ".")
                localName = Name.Substring(bang + 1)
            End If
            Dim target = TryCast(RefersTo, Range)
            If target Is Nothing Then
                target = Book.ResolveReference(CStr(RefersTo))
            Else
                target = target.Copy()
            End If
            Dim result = Book.FindName(scope, localName)
            If result Is Nothing Then
                result = New Name(Book, scope, localName)
                Book.NameList.Add(result)
            End If
            result.Target = target
            Return result
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Sorted by name, case-insensitive, as Excel lists them.
            Return Book.NameList.Where(Function(n) Scope Is Nothing OrElse n.Scope Is Scope).OrderBy(Function(n) n.Name, StringComparer.OrdinalIgnoreCase).ToList().GetEnumerator()
        End Function

    End Class

    Public Class Name

        Private ReadOnly Book As Workbook
        Friend ReadOnly Scope As Worksheet
        Friend ReadOnly LocalName As String
        ' The named cells; it moves with inserted and deleted columns, and is marked deleted with its column.
        Friend Target As Range

        Friend Sub New(book As Workbook, scope As Worksheet, localName As String)
            Me.Book = book
            Me.Scope = scope
            Me.LocalName = localName
        End Sub

        ''' <summary>"Data!Header12" for a name scoped to sheet Data, the bare name for a workbook name.</summary>
        Public ReadOnly Property Name As String
            Get
                Return If(Scope Is Nothing, LocalName, Worksheet.QuoteName(Scope.Name) & "!" & LocalName)
            End Get
        End Property

        ''' <summary>"=Data!$E$1", or "=Data!#REF!" once the cells are deleted.</summary>
        Public ReadOnly Property RefersTo As Object
            Get
                If Target Is Nothing Then Return "=#REF!"
                If Target.Deleted Then Return "=" & Worksheet.QuoteName(Target.Sheet.Name) & "!#REF!"
                Return "=" & Worksheet.QuoteName(Target.Sheet.Name) & "!" & Target.Address
            End Get
        End Property

        Public ReadOnly Property RefersToRange As Range
            Get
                If Target Is Nothing OrElse Target.Deleted Then Throw New System.Runtime.InteropServices.COMException("The name " & Name & " refers to #REF!.")
                Return Target
            End Get
        End Property

        Public Sub Delete()
            Book.NameList.Remove(Me)
        End Sub

    End Class

End Namespace
