' Stands in for Telerik's RadDropDownList (Telerik.WinControls.UI) and its data item, and for the position event of
' Telerik.WinControls.UI.Data. A DropDownList ComboBox: DataSource fills the list and selects the first entry;
' SelectedItem.Value and SelectedValue give the bound object (or its ValueMember); SelectedText is the shown text.
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Telerik.WinControls.UI.Data

Namespace Telerik.WinControls.UI.Data

    Public Class PositionChangedEventArgs
        Inherits EventArgs

        Public Sub New(position As Integer)
            Me.Position = position
        End Sub

        Public ReadOnly Property Position As Integer
    End Class

    Public Delegate Sub PositionChangedEventHandler(sender As Object, e As PositionChangedEventArgs)

End Namespace

Namespace Telerik.WinControls.UI

    ''' <summary>An entry of a RadDropDownList: the bound object and its value.</summary>
    Public Class RadListDataItem
        Public Sub New(dataBoundItem As Object, value As Object)
            Me.DataBoundItem = dataBoundItem
            Me.Value = value
        End Sub

        Public ReadOnly Property DataBoundItem As Object
        Public ReadOnly Property Value As Object
    End Class

    Public Class RadDropDownList
        Inherits ComboBox
        Implements ISupportInitialize

        Private _dataSource As Object

        Public Shadows Event SelectedIndexChanged As PositionChangedEventHandler

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Public Property ThemeName As String
        Public Property DropDownAnimationEnabled As Boolean

        ''' <summary>Any enumerable; its entries become the list, shown through DisplayMember. Nothing empties the list.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                BeginUpdate()
                Items.Clear()
                If TypeOf value Is IEnumerable Then
                    For Each o As Object In DirectCast(value, IEnumerable)
                        Items.Add(o)
                    Next
                End If
                EndUpdate()
                SelectedIndex = If(Items.Count > 0, 0, -1)
            End Set
        End Property

        Public Shadows Property SelectedItem As RadListDataItem
            Get
                If SelectedIndex < 0 Then Return Nothing
                Return New RadListDataItem(MyBase.SelectedItem, ValueOf(MyBase.SelectedItem))
            End Get
            Set(value As RadListDataItem)
                If value Is Nothing Then
                    SelectedIndex = -1
                Else
                    MyBase.SelectedItem = value.DataBoundItem
                End If
            End Set
        End Property

        ''' <summary>The selected object, or its ValueMember property; setting it selects the first entry with that value.</summary>
        Public Shadows Property SelectedValue As Object
            Get
                If SelectedIndex < 0 Then Return Nothing
                Return ValueOf(MyBase.SelectedItem)
            End Get
            Set(value As Object)
                Dim index As Integer = -1
                For i As Integer = 0 To Items.Count - 1
                    If Object.Equals(ValueOf(Items(i)), value) Then
                        index = i
                        Exit For
                    End If
                Next
                SelectedIndex = index
            End Set
        End Property

        ''' <summary>The text shown for the selected entry.</summary>
        Public Shadows ReadOnly Property SelectedText As String
            Get
                If SelectedIndex < 0 Then Return String.Empty
                Return GetItemText(MyBase.SelectedItem)
            End Get
        End Property

        Public Sub ShowDropDown()
            If IsHandleCreated AndAlso Visible Then DroppedDown = True
        End Sub

        Private Function ValueOf(item As Object) As Object
            If item Is Nothing OrElse String.IsNullOrEmpty(ValueMember) Then Return item
            Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(ValueMember, True)
            Return If(prop Is Nothing, item, prop.GetValue(item))
        End Function

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedIndexChanged(Me, New PositionChangedEventArgs(SelectedIndex))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
