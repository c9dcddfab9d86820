''' <summary>
''' Pairs a list of BDCLine entries with a list of MessageLine entries.
''' </summary>
Public Class SAPRecordingResult
    ''' <summary>
    ''' Both lists stay Nothing until a caller assigns them.
    ''' </summary>
    Public Property BDC As List(Of BDCLine)
    Public Property Messages As List(Of MessageLine)
End Class
