''' <summary>
''' Decodes a fixed-layout reply string into a VERSIONE record. ScompattaVersione cuts the reply at
''' fixed character offsets into text fields and derives an extended full-scale value from the two
''' full-scale fields. It also expands three 4-character option words into 16-entry lists of "1"/"0"
''' flags. The last two characters are compared with a checksum computed over the rest of the reply.
''' Success or failure is reported only through the record's ERRORE flag, because the Catch swallows
''' every exception, so callers must check ERRORE before trusting any field.
''' </summary>
Module SCOMPATTA
    ''' <summary>
    ''' Nothing is validated up front. Any reply shorter than 129 characters makes a Substring
    ''' throw, and the Catch sets ERRORE. Fields assigned before that point keep their new
    ''' values, because the record is passed ByRef. A checksum that does not match sets ERRORE too.
    ''' </summary>
    Public Sub ScompattaVersione(ByRef _VERSIONE As VERSIONE, _cmdRicevuto As String, ID As Integer, _isTTY As Boolean)
        ' ID and _isTTY do not take part in the decoding; the result depends only on _cmdRicevuto
        ' and on the record passed in.
        Try
            ' A Nothing or empty reply leaves the method before ERRORE is touched, so the record
            ' keeps whatever ERRORE value it had from an earlier call.
            If _cmdRicevuto Is Nothing Then Exit Sub
            If _cmdRicevuto = String.Empty Then Exit Sub
            ' ERRORE is cleared before any slicing so that a failure from a previous reply does
            ' not stick to this one; the Catch or the checksum test sets it again if needed.
            _VERSIONE.ERRORE = False
            ' Substring(start, length) uses zero-based offsets, so this takes characters 4 to 13;
            ' the first four characters of the reply are never read.
            _VERSIONE.NumeroDiSerie = TogliZeri(_cmdRicevuto.Substring(4, 10))
            _VERSIONE.CHECKSUM_TOTALE_FW = _cmdRicevuto.Substring(14, 4)
            _VERSIONE.CHECKSUM_BOOT_FW = _cmdRicevuto.Substring(18, 4)
            ' The instrument type occupies characters 22 to 26; character 27 is skipped, and FS1
            ' starts at 28.
            _VERSIONE.TIPO_STRUMENTO = _cmdRicevuto.Substring(22, 5)
            _VERSIONE.FS1 = _cmdRicevuto.Substring(28, 3)
            _VERSIONE.FS2 = _cmdRicevuto.Substring(31, 3)
            ' This is computed right after FS1 and FS2 are stored, so it always reflects this
            ' reply. The units UniMisFS1.bar and UniMisFS2.cch are fixed here and are not read
            ' from the reply.
            _VERSIONE.FONDOSCALA_ESTESO = EstraiValori(_VERSIONE.FS1, _VERSIONE.FS2, UniMisFS1.bar, UniMisFS2.cch)
            ' Characters 34 to 37 lie between FS2 and this field and are never read.
            _VERSIONE.OPTIONAL_PNEUMATICO = _cmdRicevuto.Substring(38, 4)
            Dim _bitOP As New List(Of String)
            ' The sixteen tests walk the masks from 32768 (&H8000) down to 1, so list index 0 is
            ' the most significant bit and index 15 the least. For example, a StringToHex result
            ' of &H8001 yields "1", fourteen "0" entries, then "1".
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H8000)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H4000)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H2000)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H1000)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H800)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H400)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H200)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H100)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H80)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H40)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H20)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H10)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H8)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H4)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H2)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_PNEUMATICO) And Val(&H1)) > 0 Then _bitOP.Add("1") Else _bitOP.Add("0")
            ' A new list is built and assigned on each call, so the flags from a previous reply
            ' are replaced rather than appended to.
            _VERSIONE.BIT_OPTIONAL_PNEUMATICI = _bitOP
            ' The same 16-flag expansion, most significant bit first, is repeated for this word
            ' and for OPTIONAL_MODELLO.
            _VERSIONE.OPTIONAL_ATTIVI = _cmdRicevuto.Substring(42, 4)
            Dim _bitAttivi As New List(Of String)
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H8000)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H4000)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H2000)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H1000)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H800)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H400)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H200)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H100)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H80)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H40)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H20)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H10)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H8)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H4)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H2)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_ATTIVI) And Val(&H1)) > 0 Then _bitAttivi.Add("1") Else _bitAttivi.Add("0")
            _VERSIONE.BIT_OPTIONAL_ATTIVI = _bitAttivi
            _VERSIONE.OPTIONAL_MODELLO = _cmdRicevuto.Substring(46, 4)
            Dim _bitModello As New List(Of String)
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H8000)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H4000)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H2000)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H1000)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H800)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H400)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H200)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H100)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H80)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H40)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H20)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H10)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H8)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H4)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H2)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            If (StringToHex(_VERSIONE.OPTIONAL_MODELLO) And Val(&H1)) > 0 Then _bitModello.Add("1") Else _bitModello.Add("0")
            _VERSIONE.BIT_OPTIONAL_MODELLO = _bitModello
            ' Characters 50 to 89 are skipped entirely; decoding resumes here with two 2-character
            ' decimal-point differences at offsets 90 and 92.
            _VERSIONE.DIFFERENZA_PUNTI_DECIMALI_PRESSIONEvsCALIBRAZIONE = _cmdRicevuto.Substring(90, 2)
            _VERSIONE.DIFFERENZA_PUNTI_DECIMALI_PRESSIONEVISUALIZZATAvsCALIBRAZIONE = _cmdRicevuto.Substring(92, 2)
            ' Characters 94 to 97 are skipped; six 3-character parameters follow back to back at
            ' offsets 98 through 115.
            _VERSIONE.PARAMETRO_TEST = _cmdRicevuto.Substring(98, 3)
            _VERSIONE.PARAMETRO_SETUP = _cmdRicevuto.Substring(101, 3)
            _VERSIONE.PARAMETRO_CONTAPEZZI = _cmdRicevuto.Substring(104, 3)
            _VERSIONE.PARAMETRO_VERSIONE = _cmdRicevuto.Substring(107, 3)
            _VERSIONE.PARAMETRO_CALIBRAZIONE = _cmdRicevuto.Substring(110, 3)
            _VERSIONE.POSIZIONE_SOTTOMENU = _cmdRicevuto.Substring(113, 3)
            ' This field is a single character at offset 116; characters 117 to 121 are skipped
            ' before MICRO_ID.
            _VERSIONE.SUPPORT_PROGRAM_NAME = _cmdRicevuto.Substring(116, 1)
            _VERSIONE.MICRO_ID = _cmdRicevuto.Substring(122, 5)
            ' Offset 127 with length 2 is the reason a reply must be at least 129 characters long.
            _VERSIONE.CHECKSUM = _cmdRicevuto.Substring(127, 2)
            ' CheckSum is given Length - 2 as the span to cover. For a reply of exactly 129
            ' characters that span is the first 127, which is everything before the checksum field
            ' itself.
            If Not _VERSIONE.CHECKSUM = CheckSum(_cmdRicevuto, _cmdRicevuto.Length - 2) Then _VERSIONE.ERRORE = True : Exit Sub
        Catch ex As Exception
            If _VERSIONE IsNot Nothing Then _VERSIONE.ERRORE = True
        End Try
    End Sub

End Module
