''' <summary>
''' Compares two decimals for a strict "greater than" check: Validate passes only when value1
''' exceeds value2, so 6 against 5 passes but 5 against 5 fails, with fixed Name and ErrorMesssage
''' text.
''' </summary>
Public Class GreaterThanValidator
    Implements ICellValidator
    Public ReadOnly Property Name As String Implements ICellValidator.Name
        Get
            Return "is greater than"
        End Get
    End Property

    Public ReadOnly Property ErrorMesssage As String Implements ICellValidator.ErrorMesssage
        Get
            Return "should be greater than"
        End Get
    End Property

    Public Function Validate(value1 As Decimal, value2 As Decimal) As Boolean Implements ICellValidator.Validate
        Return value1 > value2
    End Function
End Class
