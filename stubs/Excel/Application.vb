' Stands in for Microsoft.Office.Interop.Excel: Application, Workbooks, the workbook events and the enums the add-in uses.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlMousePointer
        xlDefault = -4143
        xlWait = 2
    End Enum

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
    End Enum

    Public Enum XlFileFormat
        xlOpenXMLWorkbook = 51
        xlExcel8 = 56
    End Enum

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
        xlSheetHidden = 0
        xlSheetVeryHidden = 2
    End Enum

    Public Delegate Sub WorkbookEvents_ActivateEventHandler()
    Public Delegate Sub WorkbookEvents_DeactivateEventHandler()

    ''' <summary>The workbook's own events, kept apart from its Activate method as the real interop does.</summary>
    Public Interface WorkbookEvents_Event
        Event Activate As WorkbookEvents_ActivateEventHandler
        Event Deactivate As WorkbookEvents_DeactivateEventHandler
    End Interface

    Public Class Application

        Public Event WorkbookOpen(Wb As Workbook)
        Public Event NewWorkbook(Wb As Workbook)
        Public Event WorkbookActivate(Wb As Workbook)
        Public Event WorkbookDeactivate(Wb As Workbook)
        Public Event WorkbookBeforeClose(Wb As Workbook, ByRef Cancel As Boolean)

        Friend ReadOnly Books As New List(Of Workbook)
        ' Open books, the most recently active last: closing the active book activates the last one left.
        Private ReadOnly Recent As New List(Of Workbook)
        Private ActiveBook As Workbook
        Friend BookCount As Integer

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
        Public Property Interactive As Boolean = True
        Public Property Cursor As XlMousePointer = XlMousePointer.xlDefault
        Public Property DisplayAlerts As Boolean = True
        Public Property EnableEvents As Boolean = True
        Public Property StatusBar As Object = False
        Public Property Calculation As XlCalculation = XlCalculation.xlCalculationAutomatic

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return ActiveBook
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return If(ActiveBook Is Nothing, Nothing, ActiveBook.ActiveSheet)
            End Get
        End Property

        ''' <summary>The selected range of the active sheet; setting a Range selects it on its sheet.</summary>
        Public Property Selection As Object
            Get
                Dim sheet = ActiveSheet
                Return If(sheet Is Nothing, Nothing, sheet.Selected)
            End Get
            Set(value As Object)
                Dim range = CType(value, Range)
                range.Worksheet.Selected = range
            End Set
        End Property

        ''' <summary>Makes the book active: Deactivate on the old one, then (WorkbookOpen or NewWorkbook when given,) Activate on the new one.</summary>
        Friend Sub ActivateBook(wb As Workbook, Optional opened As Boolean = False, Optional created As Boolean = False)
            Dim old = ActiveBook
            If old Is wb Then Return
            If old IsNot Nothing AndAlso EnableEvents Then
                old.RaiseDeactivate()
                RaiseEvent WorkbookDeactivate(old)
            End If
            ActiveBook = wb
            If wb Is Nothing Then Return
            Recent.Remove(wb)
            Recent.Add(wb)
            If Not EnableEvents Then Return
            If opened Then RaiseEvent WorkbookOpen(wb)
            If created Then RaiseEvent NewWorkbook(wb)
            wb.RaiseActivate()
            RaiseEvent WorkbookActivate(wb)
        End Sub

        ''' <summary>Closes a book: WorkbookBeforeClose first (Cancel stops it), saving if asked, Deactivate, removal, then
        ''' the book active before it becomes active again.</summary>
        Friend Sub CloseBook(wb As Workbook, save As Boolean)
            Dim cancel As Boolean
            If EnableEvents Then RaiseEvent WorkbookBeforeClose(wb, cancel)
            If cancel Then Return
            If save Then wb.Save()
            If ActiveBook Is wb Then ActivateBook(Nothing)
            Books.Remove(wb)
            Recent.Remove(wb)
            If ActiveBook Is Nothing AndAlso Recent.Count > 0 Then ActivateBook(Recent.Last())
        End Sub

    End Class

    Public Class Workbooks
        Implements IEnumerable

        Private ReadOnly App As Application

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        ''' <summary>Reads an .xlsx file into a new book, makes it active and raises WorkbookOpen before returning.
        ''' A file that is already open is only activated.</summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
            Dim full = XlsxFile.FullPath(Filename)
            Dim wb = App.Books.Find(Function(b) b.FullName = full)
            If wb IsNot Nothing Then
                App.ActivateBook(wb)
                Return wb
            End If
            wb = XlsxFile.Load(App, full)
            wb.IsReadOnly = TypeOf [ReadOnly] Is Boolean AndAlso CBool([ReadOnly])
            App.Books.Add(wb)
            App.ActivateBook(wb, opened:=True)
            Return wb
        End Function

        ''' <summary>A new book "BookN" with one sheet "Sheet1"; raises NewWorkbook.</summary>
        Public Function Add() As Workbook
            App.BookCount += 1
            Dim wb As New Workbook(App, "Book" & App.BookCount)
            wb.Worksheets.Add()
            App.Books.Add(wb)
            App.ActivateBook(wb, created:=True)
            Return wb
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return App.Books.Count
            End Get
        End Property

        ''' <summary>By 1-based index.</summary>
        Default Public ReadOnly Property Item(Index As Integer) As Workbook
            Get
                Return App.Books(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return App.Books.ToList().GetEnumerator()
        End Function

    End Class

End Namespace
