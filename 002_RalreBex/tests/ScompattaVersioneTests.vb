''' <summary>
''' Checks ScompattaVersione against version replies that Risposta builds with each field at a fixed
''' offset and a two-digit checksum at the end. The first test unpacks a full reply, then unpacks
''' one altered copy into the same record and expects the error flag. The second test feeds missing,
''' empty, cut and non-hexadecimal replies and expects no exception, with the fields after the
''' stopping point left Nothing.
''' </summary>
Public Class ScompattaVersioneTests
    ' A version reply of 129 characters; the dashes fill the gaps that ScompattaVersione never reads.
    Private Shared Function Risposta(optionalModello As String) As String
        ' The 127 characters before the checksum are 4 header, 10 serial, 4+4 checksums, 5 type, 1
        ' gap, 3+3 full scales, 4 gap, 4+4+4 option words, 40 gap, 2+2 decimal differences, 4 gap,
        ' 18 parameters, 1 flag, 5 gap and 5 micro id.
        Dim testo As String = "#V01" & "0000012345" & "A1B2" & "C3D4" & "RB100" & "-" & "010" & "500" & "----" &
            "8001" & "00F0" & optionalModello & New String("-"c, 40) & "02" & "01" & "----" &
            "001002003004005006" & "1" & "-----" & "M0042"
        ' Taking the sum modulo 256 once gives the same digits as CheckSum(testo, 127), which
        ' reduces at each step.
        Return testo & (testo.Sum(Function(c) AscW(c)) Mod 256).ToString("X2")
    End Function

    <Fact>
    Public Sub UnpacksEveryFieldOfAFullReply()
        Dim reply As String = Risposta("1234")
        ' 127 characters plus the two checksum digits.
        Assert.Equal(129, reply.Length)
        Dim record As New VERSIONE
        ScompattaVersione(record, reply, 1, False)

        Assert.Equal("12345", record.NumeroDiSerie)
        Assert.Equal("A1B2", record.CHECKSUM_TOTALE_FW)
        Assert.Equal("C3D4", record.CHECKSUM_BOOT_FW)
        Assert.Equal("RB100", record.TIPO_STRUMENTO)
        Assert.Equal("010", record.FS1)
        Assert.Equal("500", record.FS2)
        Assert.Equal("10 bar / 500 cch", CStr(record.FONDOSCALA_ESTESO))
        Assert.Equal("8001", record.OPTIONAL_PNEUMATICO)
        ' Bits run from most significant first: &H8001 sets the first and last digit.
        Assert.Equal("1000000000000001", String.Concat(record.BIT_OPTIONAL_PNEUMATICI))
        Assert.Equal("00F0", record.OPTIONAL_ATTIVI)
        Assert.Equal("0000000011110000", String.Concat(record.BIT_OPTIONAL_ATTIVI))
        Assert.Equal("1234", record.OPTIONAL_MODELLO)
        Assert.Equal("0001001000110100", String.Concat(record.BIT_OPTIONAL_MODELLO))
        Assert.Equal("02", record.DIFFERENZA_PUNTI_DECIMALI_PRESSIONEvsCALIBRAZIONE)
        Assert.Equal("01", record.DIFFERENZA_PUNTI_DECIMALI_PRESSIONEVISUALIZZATAvsCALIBRAZIONE)
        Assert.Equal({"001", "002", "003", "004", "005", "006"},
                     {record.PARAMETRO_TEST, record.PARAMETRO_SETUP, record.PARAMETRO_CONTAPEZZI,
                      record.PARAMETRO_VERSIONE, record.PARAMETRO_CALIBRAZIONE, record.POSIZIONE_SOTTOMENU})
        Assert.True(record.SUPPORT_PROGRAM_NAME)
        Assert.Equal("M0042", record.MICRO_ID)
        ' Substring(127) is the two checksum digits Risposta appended.
        Assert.Equal(reply.Substring(127), record.CHECKSUM)
        Assert.False(record.ERRORE)

        ' One character changed on the line: the checksum no longer matches and the record is flagged.
        ScompattaVersione(record, reply.Replace("RB100", "RB101"), 1, False)
        ' Raising "0" to "1" adds one to the character sum, so the appended digits no longer
        ' match.
        Assert.True(record.ERRORE)
    End Sub

    <Fact>
    Public Sub MissingShortOrBadRepliesStopWithoutThrowing()
        Dim record As New VERSIONE With {.NumeroDiSerie = "untouched"}
        ScompattaVersione(record, Nothing, 1, False)
        ScompattaVersione(record, "", 1, False)
        Assert.Equal("untouched", record.NumeroDiSerie)

        ' Cut after the option words: the fields before the cut are set, the later ones stay Nothing.
        record = New VERSIONE
        ' Sixty characters end inside the 40-character gap, after the model word at offsets 46 to
        ' 49.
        ScompattaVersione(record, Risposta("1234").Substring(0, 60), 1, False)
        Assert.Equal("12345", record.NumeroDiSerie)
        Assert.Equal("0001001000110100", String.Concat(record.BIT_OPTIONAL_MODELLO))
        Assert.Null(record.DIFFERENZA_PUNTI_DECIMALI_PRESSIONEvsCALIBRAZIONE)
        Assert.Null(record.PARAMETRO_TEST)
        Assert.Null(record.MICRO_ID)
        Assert.Null(record.CHECKSUM)

        ' An option word that is not hexadecimal stops the unpacking before its bit list.
        record = New VERSIONE
        ' StringToHex throws a FormatException on the G, and ScompattaVersione is expected to stop
        ' there without throwing.
        ScompattaVersione(record, Risposta("12G4"), 1, False)
        Assert.Equal("12G4", record.OPTIONAL_MODELLO)
        Assert.Equal("0000000011110000", String.Concat(record.BIT_OPTIONAL_ATTIVI))
        Assert.Null(record.BIT_OPTIONAL_MODELLO)
        Assert.Null(record.MICRO_ID)
    End Sub
End Class
