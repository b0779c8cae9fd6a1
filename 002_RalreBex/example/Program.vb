Module Program
    ''' <summary>
    ''' Unpacks the version reply given as the first argument and prints every field and property
    ''' of the record as NAME: value, each bit list as its sixteen digits in a row.
    ''' </summary>
    Sub Main(args As String())
        Dim record As New VERSIONE
        ScompattaVersione(record, If(args.Length > 0, args(0), Nothing), 0, False)
        For Each campo In GetType(VERSIONE).GetFields()
            Stampa(campo.Name, campo.GetValue(record))
        Next
        For Each proprieta In GetType(VERSIONE).GetProperties()
            Stampa(proprieta.Name, proprieta.GetValue(record))
        Next
    End Sub

    Private Sub Stampa(nome As String, valore As Object)
        If TypeOf valore Is List(Of String) Then valore = String.Concat(DirectCast(valore, List(Of String)))
        Console.WriteLine(nome & ": " & CStr(valore))
    End Sub
End Module
