''' <summary>
''' Compares two decimals for a "less than or equal" check: Validate passes when value1 is at most
''' value2, so 5 against 5 passes and 6 against 5 fails, with fixed Name and ErrorMesssage text.
''' </summary>
Public Class LessThanOrEqualValidator
    Implements ICellValidator
    Public ReadOnly Property Name As String Implements ICellValidator.Name
        Get
            Return "is less than or equal"
        End Get
    End Property

    Public ReadOnly Property ErrorMesssage As String Implements ICellValidator.ErrorMesssage
        Get
            Return "should be less than or equal"
        End Get
    End Property

    Public Function Validate(value1 As Decimal, value2 As Decimal) As Boolean Implements ICellValidator.Validate
        Return value1 <= value2
    End Function
End Class
