''' <summary>
''' Named pass/fail check on two decimal values, with the error message that goes with it.
''' </summary>
Public Interface ICellValidator

    ReadOnly Property Name As String

    ReadOnly Property ErrorMesssage As String

    Function Validate(ByVal value1 As Decimal, ByVal value2 As Decimal) As Boolean

End Interface
