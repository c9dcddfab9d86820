''' <summary>
''' A named, described step tied to an integer action field id; the nested enum lists the kinds of
''' step.
''' </summary>
Public Interface IExecutionStep

    Property Name As String

    Property Description As String

    Property ActionFieldId As Integer

    Enum ExecutionStepType
        BAPI
        Transaction
        Idoc
        Query
        TableRead
    End Enum

End Interface
