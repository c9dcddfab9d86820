''' <summary>
''' Three values, Closed, Apply and Blank, for a service picker's state.
''' </summary>
Public Enum SapServicePickerState
    Closed
    Apply
    Blank
End Enum
