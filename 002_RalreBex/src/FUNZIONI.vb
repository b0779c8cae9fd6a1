Module FUNZIONI
    ''' <summary>
    ''' Units of the first full scale (pressure).
    ''' </summary>
    Public Enum UniMisFS1
        bar
    End Enum

    ''' <summary>
    ''' Units of the second full scale (flow).
    ''' </summary>
    Public Enum UniMisFS2
        cch
    End Enum

    ''' <summary>
    ''' Returns the text without its leading zeros: "0000012345" gives "12345".
    ''' </summary>
    Public Function TogliZeri(text As String) As String
        Return text.TrimStart("0"c)
    End Function

    ''' <summary>
    ''' Returns the numeric value of a hexadecimal word: "8001" gives &amp;H8001. Text that is not
    ''' hexadecimal throws a FormatException.
    ''' </summary>
    Public Function StringToHex(text As String) As Integer
        Return Convert.ToInt32(text, 16)
    End Function

    ''' <summary>
    ''' Sum of the character codes of the first count characters, modulo 256, as two upper-case
    ''' hex digits: the form of the last two characters of a reply.
    ''' </summary>
    Public Function CheckSum(text As String, count As Integer) As String
        Dim somma As Integer = 0
        For i As Integer = 0 To count - 1
            somma = (somma + AscW(text(i))) Mod 256
        Next
        Return somma.ToString("X2")
    End Function

    ''' <summary>
    ''' The extended full scale as text, each field's value followed by its unit: "010" and "500"
    ''' give "10 bar / 500 cch".
    ''' </summary>
    Public Function EstraiValori(FS1 As String, FS2 As String, unit1 As UniMisFS1, unit2 As UniMisFS2) As Object
        Return Val(FS1) & " " & unit1.ToString() & " / " & Val(FS2) & " " & unit2.ToString()
    End Function
End Module
