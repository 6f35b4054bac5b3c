''' <summary>
''' nLead is the total width, not the number of zeros added, and longer values come back unchanged.
''' Example: PadLeftZero(42, 5) gives "00042".
''' </summary>
Public Module Extensions

    ''' <summary>
    ''' Embellish Integers with PadLeftZero
    ''' </summary>
    Public Function PadLeftZero(ByVal mStr As Integer, ByVal nLead As Short) As String

        Return mStr.ToString.PadLeft(nLead, "0"c)

    End Function

    ''' <summary>
    ''' Embellish Strings with PadLeftZero
    ''' </summary>
    Public Function PadLeftZero(ByVal mStr As String, ByVal nLead As Short) As String

        Return mStr.PadLeft(nLead, "0"c)

    End Function

    ''' <summary>
    ''' Embellish Short with PadLeftZero
    ''' </summary>
    Public Function PadLeftZero(ByVal mStr As Short, ByVal nLead As Short) As String

        Return mStr.ToString.PadLeft(nLead, "0"c)

    End Function

End Module
