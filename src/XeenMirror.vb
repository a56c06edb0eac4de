''' <summary>
''' Holds one decoded 32-byte record: a name plus four single-byte fields.
''' </summary>
Structure XeenMirror
    Dim name As String
    Dim map As Byte
    Dim x As Byte
    Dim y As Byte
    Dim facing As Byte
End Structure
