''' <summary>
''' Holds one message entry and converts lists of them to and from a DataTable whose column names
''' match the property names. MessageListToDataTable writes all nine properties into one row per
''' entry. MessageDataTableToList reads them back, using String.Empty for a missing column or a
''' DBNull string cell and False for a missing flag column. The column names are the link between
''' the two methods, so adding a property means adding its column, its write and its read.
''' </summary>
Public Class MessageLine

    ''' <summary>
    ''' Each list entry becomes one row, in list order. An empty list returns a table with the nine
    ''' columns and no rows.
    ''' </summary>
    Public Shared Function MessageListToDataTable(MessageList As List(Of MessageLine)) As DataTable
        Dim MessageDataTable As New DataTable
        ' System.Type is written out in full because inside this class the bare name Type binds to
        ' the Type property, not to the framework type.
        MessageDataTable.Columns.Add("Type", System.Type.GetType("System.String"))
        MessageDataTable.Columns.Add("Id", System.Type.GetType("System.String"))
        MessageDataTable.Columns.Add("Number", System.Type.GetType("System.String"))
        MessageDataTable.Columns.Add("Text", System.Type.GetType("System.String"))
        MessageDataTable.Columns.Add("IsSuccessMessage", System.Type.GetType("System.Boolean"))
        MessageDataTable.Columns.Add("SupressMessage", System.Type.GetType("System.Boolean"))
        ' RetryDelay is a String column that matches the String property, so the delay is stored
        ' as text exactly as given and never parsed here.
        MessageDataTable.Columns.Add("RetryDelay", System.Type.GetType("System.String"))
        MessageDataTable.Columns.Add("Language", System.Type.GetType("System.String"))


        MessageDataTable.Columns.Add("AlternativeText", System.Type.GetType("System.String"))

        For Each MessageLine In MessageList
            Dim Row As DataRow = MessageDataTable.Rows.Add
            Row("Type") = MessageLine.Type
            Row("Id") = MessageLine.Id
            Row("Number") = MessageLine.Number
            Row("Text") = MessageLine.Text
            Row("IsSuccessMessage") = MessageLine.IsSuccessMessage
            Row("SupressMessage") = MessageLine.SupressMessage
            Row("RetryDelay") = MessageLine.RetryDelay
            Row("Language") = MessageLine.Language

            Row("AlternativeText") = MessageLine.AlternativeText
        Next

        Return MessageDataTable
    End Function
    ''' <summary>
    ''' Rows convert in order to one MessageLine each. A column missing from the table falls back to
    ''' a default instead of throwing.
    ''' </summary>
    Public Shared Function MessageDataTableToList(MessageTable As DataTable) As List(Of MessageLine)

        Dim MessageList As New List(Of MessageLine)
        For Each Row As DataRow In MessageTable.Rows
            Dim MessageLine As New MessageLine
            If MessageTable.Columns.Contains("Type") AndAlso Not IsDBNull(Row("Type")) Then
                MessageLine.Type = CType(Row("Type"), String)
            Else
                MessageLine.Type = String.Empty
            End If

            If MessageTable.Columns.Contains("Id") AndAlso Not IsDBNull(Row("Id")) Then
                MessageLine.Id = CType(Row("Id"), String)
            Else
                MessageLine.Id = String.Empty
            End If
            If MessageTable.Columns.Contains("Number") AndAlso Not IsDBNull(Row("Number")) Then
                MessageLine.Number = CType(Row("Number"), String)
            Else
                MessageLine.Number = String.Empty
            End If
            If MessageTable.Columns.Contains("Text") AndAlso Not IsDBNull(Row("Text")) Then
                MessageLine.Text = CType(Row("Text"), String)
            Else
                MessageLine.Text = String.Empty
            End If
            ' Unlike the string columns, the two Boolean columns are checked only for presence.
            ' When such a column exists, each cell must hold a value CType can turn into a
            ' Boolean, because a DBNull makes CType throw InvalidCastException. Tables built by
            ' MessageListToDataTable always fill both cells from the properties.
            If MessageTable.Columns.Contains("IsSuccessMessage") Then
                MessageLine.IsSuccessMessage = CType(Row("IsSuccessMessage"), System.Boolean)
            Else
                MessageLine.IsSuccessMessage = False
            End If
            If MessageTable.Columns.Contains("SupressMessage") Then
                MessageLine.SupressMessage = CType(Row("SupressMessage"), System.Boolean)
            Else
                MessageLine.SupressMessage = False
            End If
            If MessageTable.Columns.Contains("RetryDelay") AndAlso Not IsDBNull(Row("RetryDelay")) Then
                MessageLine.RetryDelay = CType(Row("RetryDelay"), String)
            Else
                MessageLine.RetryDelay = String.Empty
            End If
            If MessageTable.Columns.Contains("Language") AndAlso Not IsDBNull(Row("Language")) Then
                MessageLine.Language = CType(Row("Language"), String)
            Else
                MessageLine.Language = String.Empty
            End If
            If MessageTable.Columns.Contains("AlternativeText") AndAlso Not IsDBNull(Row("AlternativeText")) Then
                MessageLine.AlternativeText = CType(Row("AlternativeText"), String)
            Else
                MessageLine.AlternativeText = String.Empty
            End If

            ' A message is added only after every property is set, so an exception in any column
            ' ends the call and discards the list built so far.
            MessageList.Add(MessageLine)
        Next
        Return MessageList
    End Function

    Public Property Type As String


    Public Property Id As String


    Public Property Number As String


    Public Property Text As String


    Public Property IsSuccessMessage As Boolean


    Public Property SupressMessage As Boolean


    Public Property RetryDelay As String


    Public Property Language As String


    Public Property AlternativeText As String

End Class
