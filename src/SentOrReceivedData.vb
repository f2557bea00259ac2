''' <summary>
''' Copies of this structure share one byte array, not separate bytes.
''' </summary>
Public Structure SentOrReceivedData
    ''' <summary>
    ''' Nothing until assigned.
    ''' </summary>
    Public ActualBytes() As Byte  ' Holds sent or received data.

End Structure
