' Binds an Excel workbook that has a Data sheet and a hidden Parameters sheet to a file definition
' of SAP RFC parameters and fields, and keeps that definition inside the workbook as a custom XML
' part. The constructor gathers the workbook's COM objects, loads the definition, sets up the
' sheets and Excel state, and only then attaches event handlers. Cell A1 of the Parameters sheet
' holds the ID of the current XML part: SaveFileDef replaces that part and LoadFileDef reads it,
' and the edit dialog picks one of the two. OpenNew builds a new workbook of the required shape
' and hands it to a new handler. Parameter, RfcField and RfcParameter are the data-contract types
' serialized with the definition, and RfcParameter rebuilds its fields from RFC metadata while
' keeping user mappings by field name.
Imports Microsoft.Office.Interop.Excel
Imports ExcelAddIn1.ExcelHelper
Imports ExcelAddIn1.Utility
Imports SAP.Middleware.Connector
Imports ExcelAddIn1.ErrorLog
Imports ExcelAddIn1.UserSettings
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports System.IO
Imports System.Windows.Forms

Partial Public Class FullFunctionWorkbookHandler
    Implements IDisposable

    ''' <summary>
    ''' The constructor looks sheets up by these names and OpenNew creates sheets with them, so a
    ''' change here affects both sides.
    ''' </summary>
    Const SHEETNAME_DATA As String = "Data"
    Const SHEETNAME_Parameters As String = "Parameters"


    Const HEADER1_CELL As String = "A1"
    Const HEADER2_CELL As String = "A2"
    Const DEFAULTHEADERROW As Integer = 5

    ''' <summary>
    ''' COM references held for the handler's lifetime; Dispose releases the data sheet, names,
    ''' sheets collection and workbook explicitly.
    ''' </summary>
    Private ReadOnly App As Microsoft.Office.Interop.Excel.Application
    Private ReadOnly Wb As Workbook
    Private ReadOnly NamedRanges As Names
    Private ReadOnly Worksheets As Sheets
    Private ReadOnly WksData As Worksheet
    Private ReadOnly WksParameters As Worksheet
    ''' <summary>
    ''' The workbook's custom XML store where the serialized definition lives; SaveFileDef adds
    ''' parts to it and LoadFileDef finds them by ID.
    ''' </summary>
    Private XMLParts As Microsoft.Office.Core.CustomXMLParts
    Private ReadOnly ErrorLog As ErrorLog
    ''' <summary>
    ''' In-memory definition that is shared with the edit dialog, replaced by LoadFileDef and
    ''' written out by SaveFileDef.
    ''' </summary>
    Private FileDefinition As FileDefinition
    Private BackgroundWorkWait As Boolean


    ''' <summary>
    ''' Hands out the same Data sheet reference the handler holds, so a caller releasing it would
    ''' affect the handler too.
    ''' </summary>
    Public Function GetDataSheetTemplate() As Worksheet

        Return WksData

    End Function

    ''' <summary>
    ''' The steps run in a fixed order. The error log comes first because every later catch uses it.
    ''' The sheets must be found before LoadFileDef reads Parameters!A1. Event handlers are attached
    ''' last, so they only ever see a fully set-up workbook.
    ''' </summary>
    Public Sub New(ByVal Wb As Workbook)

        ErrorLog = Globals.ThisAddIn.ErrorLog
        If ErrorLog Is Nothing Then
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Errorlog is missing. ", MsgBoxStyle.Critical)
            Call Dispose()
            Throw New ApplicationException("Missing errorlog class")
        End If

        Try
            App = Wb.Application
            Me.Wb = Wb
            NamedRanges = Wb.Names
            Worksheets = Wb.Worksheets
            ' Looking up a sheet name that does not exist throws, and that failure lands in the
            ' catch below.
            WksData = Worksheets(SHEETNAME_DATA)
            WksParameters = Worksheets(SHEETNAME_Parameters)
            XMLParts = Wb.CustomXMLParts
        Catch ex As Exception
            ' Each stage logs with its own message, disposes and rethrows, so a failed
            ' construction yields no handler instance.
            Call ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, MessageClass.FileError, "Error identifying worksheets. " & ex.Message)
            Call Dispose()
            Throw ex
        End Try

        Dim Parts As Microsoft.Office.Core.CustomXMLParts = Wb.CustomXMLParts
        Try
            ' Fills FileDefinition from the XML part named in Parameters!A1, or starts an empty
            ' definition when A1 is blank.
            Call LoadFileDef()
        Catch ex As Exception
            Call ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, MessageClass.ApplicationError, "Error loading File Definition. " & ex.Message)
            Call Dispose()
            Throw ex
        Finally
            Call ReleaseComObject(Parts)
        End Try


        Try
            ' Parameters stays hidden because it only stores the part ID; the Data sheet is shown
            ' and activated for the user.
            WksParameters.Visible = XlSheetVisibility.xlSheetHidden
            WksData.Visible = XlSheetVisibility.xlSheetVisible
            WksData.Activate()
            ' Puts Excel back to events on, the default status bar text, and automatic
            ' calculation.
            App.EnableEvents = True
            App.StatusBar = False
            App.Calculation = XlCalculation.xlCalculationAutomatic
        Catch ex As Exception
            Call ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, MessageClass.ApplicationError, "Error initializing application. " & ex.Message)
            Call Dispose()
            Throw ex
        End Try

        Try
            Call AddEventHandlers()
        Catch ex As Exception
            Call ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, MessageClass.ApplicationError, "Error adding event handlers. " & ex.Message)
            Call Dispose()
            Throw ex
        End Try

    End Sub

#Region "Worksheet Services"

    Public Sub WriteDataHeaders(Optional ByVal RegenerateAll As Boolean = False)
    End Sub


#End Region

#Region "RFC Services"

    Public Sub RunSelection()
    End Sub

    Private Sub CallRFCCompletedHandler(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

    End Sub

#End Region

#Region "Regenerate"

    Public Sub RegenerateDataSheet()
    End Sub

    ''' <summary>
    ''' The dialog receives the current FileDefinition. On accept, its result becomes the definition
    ''' and is saved to the workbook. Otherwise the definition is reloaded from the stored part,
    ''' which discards anything the dialog changed on the shared object.
    ''' </summary>
    Public Sub ShowEditScreen()
        Dim Form As New FormFileDefinition(FileDefinition)
        Call Form.ShowDialog()
        If Form.AcceptChanges Then

            FileDefinition = Form.FileDefinition
            Call Me.SaveFileDef()

        Else

            Call Me.LoadFileDef()

        End If
        Call Form.Dispose()
    End Sub

#End Region


#Region "Event Handlers"

    ''' <summary>
    ''' Shows the full-function ribbon group while this workbook is active; Wb_Deactivate hides it
    ''' again.
    ''' </summary>
    Private Sub Wb_Activate()
        Globals.Ribbons.Ribbon1.GroupFullFunction.Visible = True
    End Sub

    Private Sub Wb_Deactivate()
        Globals.Ribbons.Ribbon1.GroupFullFunction.Visible = False
    End Sub

#End Region

#Region "Generate New Workbook"

    ''' <summary>
    ''' Creates a workbook with just a Data sheet and a Parameters sheet, builds a handler for it
    ''' and registers it with the add-in, offers Save As, then opens the edit screen. Cancelling the
    ''' save leaves the workbook unsaved, but the edit screen still opens. Errors are logged and
    ''' rethrown.
    ''' </summary>
    Public Shared Function OpenNew() As FullFunctionWorkbookHandler

        Dim RoboTransactBook As Workbook = Nothing
        Dim WksSheets As Sheets = Nothing
        Dim Wks As Worksheet
        Dim Rgn As Range = Nothing
        Dim Fnt As Font = Nothing
        Dim NewHandler As FullFunctionWorkbookHandler

        Try

            RoboTransactBook = Globals.ThisAddIn.Workbooks.Add

            WksSheets = RoboTransactBook.Worksheets
            For Each Wks In WksSheets

                ' Only the first sheet is kept and renamed; every other default sheet is deleted,
                ' and A1 of the kept sheet is held for the title.
                If Wks.Index = 1 Then

                    Wks.Name = SHEETNAME_DATA
                    Rgn = ExcelHelper.Cell(Wks, 1, 1)

                Else

                    Wks.Delete()

                End If

                Call ReleaseComObject(Wks)

            Next

            ' Create worksheets

            Wks = WksSheets.Add()
            ' Parameters must exist before the handler is constructed, because the constructor
            ' looks it up by name.
            Wks.Name = SHEETNAME_Parameters

            ' Load in parameters for new workbook

            NewHandler = New FullFunctionWorkbookHandler(RoboTransactBook)
            ' The handler is stored with its workbook as the key, so the add-in can find it from
            ' the workbook later.
            Globals.ThisAddIn.WorkbooksFullFunction.Add(RoboTransactBook, NewHandler)

            Dim FormSave As New SaveFileDialog

            With FormSave
                .AddExtension = True
                .DefaultExt = ".xlsx"
                .Filter = "Excel Workbook (*.xlsx)|*.xlsx"
                ' Stores the user's personal (Documents) folder as the default save directory when
                ' the setting check fails, so the dialog has a starting folder.
                If Not Globals.ThisAddIn.UserSettings(Key.DefaultSaveDirectory) Then Globals.ThisAddIn.UserSettings.SetParameter(Key.DefaultSaveDirectory, System.Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                .InitialDirectory = Globals.ThisAddIn.UserSettings.GetParameter(Key.DefaultSaveDirectory)
                .OverwritePrompt = True
                .Title = "Save As"
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                    ' Adds a boolean custom document property RoboTransact set to True, so the
                    ' mark is saved with the file.
                    Call CType(RoboTransactBook.CustomDocumentProperties, Microsoft.Office.Core.DocumentProperties).Add("RoboTransact", False, Microsoft.Office.Core.MsoDocProperties.msoPropertyTypeBoolean, True)

                    ' The title is the chosen file name without its extension: for example,
                    ' C:\Work\Orders.xlsx gives Orders, formatted below as 16 pt bold.
                    Rgn.Value = IO.Path.GetFileNameWithoutExtension(.FileName)

                    Fnt = Rgn.Font
                    Fnt.Size = 16
                    Fnt.Bold = True

                    ' Saves in the Open XML .xlsx format, matching the dialog's filter.
                    RoboTransactBook.SaveAs(.FileName, XlFileFormat.xlOpenXMLWorkbook)

                    ' Remembers this save's folder as the next starting directory.
                    Globals.ThisAddIn.UserSettings.SetParameter(Key.DefaultSaveDirectory, IO.Path.GetDirectoryName(.FileName))

                End If
            End With

            ' Runs whether or not the workbook was saved.
            Call NewHandler.ShowEditScreen()

        Catch ex As Exception

            Call Globals.ThisAddIn.ErrorLog.ShowMessageBoxAndWriteToLog(ex.StackTrace, MessageClass.FileError, "Error creating Full Function Template. " & ex.Message)
            Throw ex

        Finally

            ' Releases only the local helper COM objects; the new handler keeps its own references
            ' to the workbook.
            Call ReleaseComObject(Fnt)
            Call ReleaseComObject(Rgn)
            Call ReleaseComObject(Wks)
            Call ReleaseComObject(WksSheets)

        End Try

        Return NewHandler

    End Function

#End Region

#Region "Save and Load Definitions"

    ''' <summary>
    ''' Serializes FileDefinition to XML, adds it as a new custom XML part, writes the new part's ID
    ''' into Parameters!A1, and only then deletes the old part. If adding the part fails, A1 and the
    ''' old part are left untouched.
    ''' </summary>
    Public Sub SaveFileDef()
        Dim Rng As Range = Nothing
        Dim Part As Microsoft.Office.Core.CustomXMLPart = Nothing
        Dim OriginalPartID As String
        Dim Serializer As DataContractSerializer
        Dim MemStream As MemoryStream
        Dim StreamRead As StreamReader

        Try
            Rng = Cell(WksParameters, 1, 1)

            ' A blank A1 means no part has been stored yet, so there is nothing to delete
            ' afterwards.
            If String.IsNullOrWhiteSpace(ValueString(Rng)) Then
                OriginalPartID = Nothing
            Else
                OriginalPartID = ValueString(Rng)
            End If

            ' The known types cover the concrete and list types in the definition graph; keep this
            ' list identical to the one in LoadFileDef so stored parts can be read back.
            Serializer = New DataContractSerializer(GetType(FileDefinition),
                                                    {GetType(Action),
                                                     GetType(IExecutionStep),
                                                     GetType(ExecutionStepBAPI),
                                                     GetType(Table),
                                                     GetType(RfcParameterExport),
                                                     GetType(RfcParameterImport),
                                                     GetType(RfcField),
                                                     GetType(Parameter),
                                                     GetType(DataField),
                                                     GetType(Authorization),
                                                     GetType(List(Of Action)),
                                                     GetType(List(Of IExecutionStep)),
                                                     GetType(List(Of ExecutionStepBAPI)),
                                                     GetType(List(Of RfcParameterExport)),
                                                     GetType(List(Of RfcParameterImport)),
                                                     GetType(List(Of Table)),
                                                     GetType(List(Of RfcField)),
                                                     GetType(List(Of DataField)),
                                                     GetType(List(Of Authorization)),
                                                     GetType(List(Of Parameter))})

            MemStream = New MemoryStream()
            Serializer.WriteObject(MemStream, FileDefinition)
            StreamRead = New StreamReader(MemStream)
            ' The reader has not read anything yet, so rewinding to 0 lets ReadToEnd return the
            ' whole serialized text.
            MemStream.Position = 0
            Part = XMLParts.Add(StreamRead.ReadToEnd)
            StreamRead.Close()
            ' From here on, A1 points at the new part.
            Rng.Value = Part.Id

            If OriginalPartID IsNot Nothing Then

                ' Removes the superseded part, using the ID read before the save.
                Wb.CustomXMLParts.SelectByID(OriginalPartID).Delete()

            End If

        Catch butdontcatch As Exception

            Throw butdontcatch

        Finally

            Call ReleaseComObject(Rng)
            Call ReleaseComObject(Part)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the part ID from Parameters!A1; a blank cell gives a fresh empty FileDefinition.
    ''' Otherwise the part's XML is encoded as UTF-8 bytes and deserialized with the same known
    ''' types SaveFileDef uses. An ID with no readable part ends in an exception for the caller.
    ''' </summary>
    Public Sub LoadFileDef()
        Dim Rng As Range = Nothing
        Dim Part As Microsoft.Office.Core.CustomXMLPart = Nothing
        Dim Serializer As DataContractSerializer
        Dim Encoding As System.Text.UTF8Encoding = New System.Text.UTF8Encoding()
        Dim ByteArray As Byte()
        Dim MemStream As MemoryStream

        Try
            Rng = Cell(WksParameters, 1, 1)

            If String.IsNullOrWhiteSpace(ValueString(Rng)) Then

                FileDefinition = New FileDefinition()

            Else

                Serializer = New DataContractSerializer(GetType(FileDefinition),
                                                    {GetType(Action),
                                                     GetType(IExecutionStep),
                                                     GetType(ExecutionStepBAPI),
                                                     GetType(Table),
                                                     GetType(RfcParameterExport),
                                                     GetType(RfcParameterImport),
                                                     GetType(RfcField),
                                                     GetType(Parameter),
                                                     GetType(DataField),
                                                     GetType(Authorization),
                                                     GetType(List(Of Action)),
                                                     GetType(List(Of IExecutionStep)),
                                                     GetType(List(Of ExecutionStepBAPI)),
                                                     GetType(List(Of RfcParameterExport)),
                                                     GetType(List(Of RfcParameterImport)),
                                                     GetType(List(Of Table)),
                                                     GetType(List(Of RfcField)),
                                                     GetType(List(Of DataField)),
                                                     GetType(List(Of Authorization)),
                                                     GetType(List(Of Parameter))})

                Part = XMLParts.SelectByID(ValueString(Rng))
                ByteArray = Encoding.GetBytes(Part.XML)
                MemStream = New MemoryStream(ByteArray)

                FileDefinition = Serializer.ReadObject(MemStream)

            End If

        Catch ex As Exception

            Throw ex

        Finally

            Call ReleaseComObject(Rng)
            Call ReleaseComObject(Part)

        End Try

    End Sub

#End Region

#Region "Dispose"

    ''' <summary>
    ''' Cleanup runs once, because disposedValue blocks repeat calls, including those from the
    ''' constructor's failure paths. The double collect-and-wait lets finalizers of unreferenced COM
    ''' wrappers run before the held references are released explicitly.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Call RemoveEventHandlers()

            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Call ReleaseComObject(WksData)
            Call ReleaseComObject(NamedRanges)
            Call ReleaseComObject(Worksheets)
            Call ReleaseComObject(Wb)

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Private disposedValue As Boolean ' To detect redundant calls
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Call Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class

''' <summary>
''' One user parameter of the file definition, serialized along with it.
''' </summary>
<DataContract()>
<Serializable>
<XmlSerializerFormat>
Public Class Parameter
    Private _Name As String

    Private _Description As String

    Private _HeaderText As String

    Private _Type As RfcDataType

    <DataMember>
    <XmlElement(ElementName:="Name")>
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    <DataMember>
    <XmlElement(ElementName:="Description")>
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = Value
        End Set
    End Property

    <DataMember>
    <XmlElement(ElementName:="HeaderText")>
    Public Property HeaderText() As String
        Get
            Return _HeaderText
        End Get
        Set(ByVal Value As String)
            _HeaderText = Value
        End Set
    End Property

    <DataMember>
    <XmlElement(ElementName:="Type")>
    Public Property Type() As RfcDataType
        Get
            Return _Type
        End Get
        Set(ByVal Value As RfcDataType)
            _Type = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds workbook names from Name: a parameter named Plant gives ParameterLabelPlant here and
    ''' ParameterValuePlant below. These are not serialized and are always recomputed.
    ''' </summary>
    Public ReadOnly Property NamedRangeLabel() As String
        Get
            Return "ParameterLabel" & Name
        End Get
    End Property

    Public ReadOnly Property NamedRangeValue() As String
        Get
            Return "ParameterValue" & Name
        End Get
    End Property

End Class

''' <summary>
''' One RFC field or scalar parameter. Its metadata (name, type, length, decimals) is read-only
''' outside Refresh and serialized through the private fields. The user's mapping of where its value
''' comes from is serialized through the public properties.
''' </summary>
<DataContract()>
<Serializable>
<XmlSerializerFormat()>
Public Class RfcField

    ''' <summary>
    ''' How a field gets its value; NotUsed leaves it out, as Included reports.
    ''' </summary>
    Public Enum Action
        NotUsed
        DataField
        ParameterField
        FixedValue
        ReturnField
    End Enum

    <DataMember>
    <XmlElement(ElementName:="_Name")>
    Private _Name As String

    Private _Description As String

    <DataMember>
    <XmlElement(ElementName:="_DataType")>
    Protected _DataType As RfcDataType

    ''' <summary>
    ''' Holds the metadata's UcLength, as set by Refresh.
    ''' </summary>
    <DataMember>
    <XmlElement(ElementName:="_Length")>
    Private _Length As Integer

    <DataMember>
    <XmlElement(ElementName:="_Decimals")>
    Private _Decimals As Integer

    Private _FieldAction As Action

    Private _DataField As String

    Private _ParameterName As String

    Private _FixedValue As String


    ' Always Included

    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    <DataMember>
    <XmlElement(ElementName:="Description")>
    Public Property Description As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property

    Public ReadOnly Property DataType As RfcDataType
        Get
            Return _DataType
        End Get
    End Property

    Public ReadOnly Property Length As Integer
        Get
            Return _Length
        End Get
    End Property

    Public ReadOnly Property Decimals As Integer
        Get
            Return _Decimals
        End Get
    End Property

    <DataMember>
    <XmlElement(ElementName:="FieldAction")>
    Public Property FieldAction As Action
        Get
            Return _FieldAction
        End Get
        Set(value As Action)
            _FieldAction = value
        End Set
    End Property

    <DataMember>
    <XmlElement(ElementName:="DataField")>
    Public Property DataField As String
        Get
            Return _DataField
        End Get
        Set(value As String)
            _DataField = value
        End Set
    End Property

    <DataMember>
    <XmlElement(ElementName:="ParameterName")>
    Public Property ParameterName As String
        Get
            Return _ParameterName
        End Get
        Set(value As String)
            _ParameterName = value
        End Set
    End Property

    <DataMember>
    <XmlElement(ElementName:="FixedValue")>
    Public Property FixedValue As String
        Get
            Return _FixedValue
        End Get
        Set(value As String)
            _FixedValue = value
        End Set
    End Property

    ''' <summary>
    ''' True for every FieldAction except NotUsed.
    ''' </summary>
    Public ReadOnly Property Included As Boolean

        Get

            If FieldAction = Action.NotUsed Then

                Included = False

            Else

                Included = True

            End If

        End Get

    End Property

    ''' <summary>
    ''' A new field starts unmapped: Refresh copies the metadata and description, then every mapping
    ''' property is cleared and FieldAction is set to NotUsed.
    ''' </summary>
    Public Sub New(ByVal Metadata As RfcFieldMetadata)

        Refresh(Metadata, True)

        Me.DataField = Nothing
        Me.FieldAction = Action.NotUsed
        Me.FixedValue = Nothing
        Me.ParameterName = Nothing

    End Sub

    ''' <summary>
    ''' Only scalar parameters become a single field here; structures are split into one field per
    ''' component by RfcParameter.Initialize instead.
    ''' </summary>
    Public Sub New(ByVal Metadata As RfcParameterMetadata)

        If Metadata.DataType = RfcDataType.STRUCTURE Or Metadata.DataType = RfcDataType.TABLE Then
            Throw New ApplicationException("Invalid DataType in call of RfcField.New")
        End If

        Refresh(Metadata, True)

        Me.DataField = Nothing
        Me.FieldAction = Action.NotUsed
        Me.FixedValue = Nothing
        Me.ParameterName = Nothing

    End Sub

    ''' <summary>
    ''' Overwrites name, type, length and decimals from the metadata. The description is replaced
    ''' only when it is blank or KeepDescriptions is False, so by default an edited description
    ''' survives a refresh.
    ''' </summary>
    Public Sub Refresh(ByVal Metadata As RfcFieldMetadata, Optional ByVal KeepDescriptions As Boolean = True)

        _Decimals = Metadata.Decimals
        _Length = Metadata.UcLength
        _Name = Metadata.Name
        _DataType = Metadata.DataType
        If String.IsNullOrWhiteSpace(Me.Description) Or Not KeepDescriptions Then Me.Description = Metadata.Documentation

    End Sub

    ''' <summary>
    ''' The same update taken from parameter metadata, for scalar parameters.
    ''' </summary>
    Public Sub Refresh(ByVal Metadata As RfcParameterMetadata, Optional ByVal KeepDescriptions As Boolean = True)

        _Decimals = Metadata.Decimals
        _Length = Metadata.UcLength
        _Name = Metadata.Name
        _DataType = Metadata.DataType
        If String.IsNullOrWhiteSpace(Me.Description) Or Not KeepDescriptions Then Me.Description = Metadata.Documentation

    End Sub

End Class

''' <summary>
''' Base for RFC parameters: holds parameter metadata plus the RfcField list that Initialize builds
''' from it.
''' </summary>
<DataContract()>
<Serializable>
<XmlSerializerFormat()>
Public MustInherit Class RfcParameter

    Public Enum RfcParameterType
        [Import]
        [Export]
        ImportTableRow
        ExportTableRow
    End Enum

    <DataMember>
    <XmlElement(ElementName:="_Name")>
    Private _Name As String

    Private _Description As String

    <DataMember>
    <XmlElement(ElementName:="_Type")>
    Protected _Type As RfcParameterType

    <DataMember>
    <XmlElement(ElementName:="_DataType")>
    Protected _DataType As RfcDataType

    <DataMember>
    <XmlElement(ElementName:="_Fields")>
    Private _Fields As List(Of RfcField)

    <DataMember>
    <XmlElement(ElementName:="IsOptional")>
    Private _IsOptional As Boolean


    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    <DataMember>
    <XmlElement(ElementName:="Description")>
    Public Property Description As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property

    Public ReadOnly Property Type As RfcParameterType
        Get
            Return _Type
        End Get
    End Property

    Public ReadOnly Property DataType As RfcDataType
        Get
            Return _DataType
        End Get
    End Property

    Public ReadOnly Property Fields As List(Of RfcField)
        Get
            Return _Fields
        End Get
    End Property

    Public ReadOnly Property IsOptional As Boolean
        Get
            Return _IsOptional
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds Fields from fresh metadata while keeping user settings: each new field copies
    ''' FieldAction, Description, FixedValue, ParameterName and DataField from an old field with the
    ''' same name. Old fields missing from the new metadata are dropped. For a TABLE parameter the
    ''' list is left as it is, or empty on the first call.
    ''' </summary>
    Protected Sub Initialize(ByVal Metadata As RfcParameterMetadata)

        _Name = Metadata.Name
        _IsOptional = Metadata.Optional
        _DataType = Metadata.DataType
        ' Metadata only fills a blank description, so an edited one survives re-initialization.
        If String.IsNullOrWhiteSpace(Me.Description) Then Me.Description = Metadata.Documentation
        If _Fields Is Nothing Then _Fields = New List(Of RfcField)

        Dim NewFields As New List(Of RfcField)

        If Me.DataType = RfcDataType.STRUCTURE Then

            ' A structure yields one field per component, in metadata order: three components give
            ' three fields whether the old list held two or five.
            For i As Integer = 0 To Metadata.ValueMetadataAsStructureMetadata.FieldCount - 1

                Dim NewField As New RfcField(Metadata.ValueMetadataAsStructureMetadata(i))

                ' SingleOrDefault returns Nothing for a new field name and throws if the old list
                ' holds that name twice.
                Dim OriginalField As RfcField = (From f As RfcField In _Fields
                                                 Where f.Name = NewField.Name
                                                 Select f).
                                                SingleOrDefault()
                If Not OriginalField Is Nothing Then

                    NewField.FieldAction = OriginalField.FieldAction
                    NewField.Description = OriginalField.Description
                    NewField.FixedValue = OriginalField.FixedValue
                    NewField.ParameterName = OriginalField.ParameterName
                    NewField.DataField = OriginalField.DataField

                End If

                NewFields.Add(NewField)

            Next
            ' The merged list replaces the old one as a whole.
            _Fields = NewFields

        ElseIf Me.DataType <> RfcDataType.TABLE Then

            ' A scalar parameter becomes one field carrying the parameter's name.
            Dim NewField As New RfcField(Metadata)

            Dim OriginalField As RfcField = (From f As RfcField In _Fields
                                             Where f.Name = NewField.Name
                                             Select f).
                                            SingleOrDefault()
            If Not OriginalField Is Nothing Then

                NewField.FieldAction = OriginalField.FieldAction
                NewField.Description = OriginalField.Description
                NewField.FixedValue = OriginalField.FixedValue
                NewField.ParameterName = OriginalField.ParameterName
                NewField.DataField = OriginalField.DataField

            End If

            NewFields.Add(NewField)
            _Fields = NewFields

        End If

    End Sub


End Class
