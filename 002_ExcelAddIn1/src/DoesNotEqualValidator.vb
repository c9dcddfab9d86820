''' <summary>
''' Compares two decimals for a "does not equal" check: Validate passes only when they differ, so 3
''' and 3.0 count as equal and fail, while Name and ErrorMesssage supply fixed display text.
''' </summary>
Public Class DoesNotEqualValidator
    Implements ICellValidator
    Public ReadOnly Property Name As String Implements ICellValidator.Name
        Get
            Return "does not equal"
        End Get
    End Property

    Public ReadOnly Property ErrorMesssage As String Implements ICellValidator.ErrorMesssage
        Get
            Return "should be not equal"
        End Get
    End Property

    Public Function Validate(value1 As Decimal, value2 As Decimal) As Boolean Implements ICellValidator.Validate
        Return value1 <> value2
    End Function
End Class
