''' <summary>
''' Runs a recording for a transaction code and returns its SAPRecordingResult.
''' </summary>
Public Interface ISAPRecording

    Function RunRecording(TransactionCode As String) As SAPRecordingResult

End Interface
