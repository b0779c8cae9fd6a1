''' <summary>
''' Holds one mutable object: a serial connection's port name and baud rate, many text values, three
''' lists, an Object-typed value and an error flag, all readable and writable by any caller. Every
''' property passes straight through to its own private backing field, with no validation,
''' conversion or change notice, so a value comes back exactly as stored, including Nothing. No
''' member reads or depends on another, so properties can be set in any order and no call sequence
''' is required. Numeric-looking values, such as the decimal-point counts, are kept as String, so
''' callers must parse them.
''' </summary>
Public Class VERSIONE
    ''' <summary>
    ''' Public field with no initializer, so it is Nothing until a caller assigns it; nothing in
    ''' this class opens or checks a port with it.
    ''' </summary>
    Public COM_PORT_NAME As String
    ''' <summary>
    ''' Defaults to 0 when unset, and no range check is done, so any value a caller writes is kept
    ''' as is.
    ''' </summary>
    Public BAUDRATE As Integer
    ''' <summary>
    ''' The only field with an explicit initializer; False is also the Boolean default, so the
    ''' initializer only makes the starting state visible.
    ''' </summary>
    Public SUPPORT_PROGRAM_NAME As Boolean = False
    ''' <summary>
    ''' Backing field for NumeroDiSerie; the field and property names differ, so a text search for
    ''' one will not find the other.
    ''' </summary>
    Private _SN As String
    Public Property NumeroDiSerie As String
        Get
            Return _SN
        End Get
        Set
            ' Stores Value unchanged, with no trimming or length check, so an empty string and
            ' Nothing stay distinct.
            _SN = Value
        End Set
    End Property
    Private _CHECKSUM_TOTALE_FW As String
    Public Property CHECKSUM_TOTALE_FW As String
        Get
            Return _CHECKSUM_TOTALE_FW
        End Get
        Set
            _CHECKSUM_TOTALE_FW = Value
        End Set
    End Property
    Private _CHECKSUM_BOOT_FW As String
    Public Property CHECKSUM_BOOT_FW As String
        Get
            Return _CHECKSUM_BOOT_FW
        End Get
        Set
            _CHECKSUM_BOOT_FW = Value
        End Set
    End Property

    Private _TIPO_STRUMENTO As String
    Public Property TIPO_STRUMENTO As String
        Get
            Return _TIPO_STRUMENTO
        End Get
        Set
            _TIPO_STRUMENTO = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object rather than String like its neighbours, so it can hold a value of any type;
    ''' readers must check or cast what they get back, and a late-bound use on the wrong type fails
    ''' only at run time.
    ''' </summary>
    Private _FONDOSCALA_ESTESO As Object
    Public Property FONDOSCALA_ESTESO As Object
        Get
            Return _FONDOSCALA_ESTESO
        End Get
        Set
            _FONDOSCALA_ESTESO = Value
        End Set
    End Property

    Private _FS1 As String
    Public Property FS1 As String
        Get
            Return _FS1
        End Get
        Set
            _FS1 = Value
        End Set
    End Property

    Private _FS2 As String
    Public Property FS2 As String
        Get
            Return _FS2
        End Get
        Set
            _FS2 = Value
        End Set
    End Property

    Private _VALIMENTAZIONE As String
    Public Property VALIMENTAZIONE As String
        Get
            Return _VALIMENTAZIONE
        End Get
        Set
            _VALIMENTAZIONE = Value
        End Set
    End Property
    Private _RACCORDERIA As String
    Public Property RACCORDERIA As String
        Get
            Return _RACCORDERIA
        End Get
        Set
            _RACCORDERIA = Value
        End Set
    End Property

    Private _TIPODIGAS As String
    Public Property TIPODIGAS As String
        Get
            Return _TIPODIGAS
        End Get
        Set
            _TIPODIGAS = Value
        End Set
    End Property

    Private _OPTIONAL_PNEUMATICO As String
    Public Property OPTIONAL_PNEUMATICO As String
        Get
            Return _OPTIONAL_PNEUMATICO
        End Get
        Set
            _OPTIONAL_PNEUMATICO = Value
        End Set
    End Property

    ''' <summary>
    ''' Public list field that is never created here, so it stays Nothing until a caller assigns a
    ''' List; calling Add on it before then throws a NullReferenceException.
    ''' </summary>
    Public BIT_OPTIONAL_PNEUMATICI As List(Of String)

    Private _OPTIONAL_ATTIVI As String
    Public Property OPTIONAL_ATTIVI As String
        Get
            Return _OPTIONAL_ATTIVI
        End Get
        Set
            _OPTIONAL_ATTIVI = Value
        End Set
    End Property

    ''' <summary>
    ''' Also Nothing until assigned, and because the field is public a caller can replace or change
    ''' the list at any time without going through OPTIONAL_ATTIVI.
    ''' </summary>
    Public BIT_OPTIONAL_ATTIVI As List(Of String)

    Private _OPTIONAL_MODELLO As String
    Public Property OPTIONAL_MODELLO As String
        Get
            Return _OPTIONAL_MODELLO
        End Get
        Set
            _OPTIONAL_MODELLO = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from OPTIONAL_MODELLO: setting that string property neither fills nor refreshes
    ''' this list, so code that updates one must update the other itself to keep them consistent.
    ''' </summary>
    Public BIT_OPTIONAL_MODELLO As List(Of String)

    Private _UDM_CALIBRAZIONE_PRESSIONE_DIRETTA As String
    Public Property UDM_CALIBRAZIONE_PRESSIONE_DIRETTA As String
        Get
            Return _UDM_CALIBRAZIONE_PRESSIONE_DIRETTA
        End Get
        Set
            _UDM_CALIBRAZIONE_PRESSIONE_DIRETTA = Value
        End Set
    End Property

    ''' <summary>
    ''' Decimal-point counts are held as String, so a caller needing the number must parse it; for
    ''' example Integer.Parse("2") gives 2, while Nothing or an empty string makes Integer.Parse
    ''' throw, so callers should use TryParse when the value may be unset.
    ''' </summary>
    Private _PUNTI_DECIMALI_PRESSIONE_DIRETTA As String
    Public Property PUNTI_DECIMALI_PRESSIONE_DIRETTA As String
        Get
            Return _PUNTI_DECIMALI_PRESSIONE_DIRETTA
        End Get
        Set
            _PUNTI_DECIMALI_PRESSIONE_DIRETTA = Value
        End Set
    End Property

    Private _UDM_CALIBRAZIONE_VOUT As String
    Public Property UDM_CALIBRAZIONE_VOUT As String
        Get
            Return _UDM_CALIBRAZIONE_VOUT
        End Get
        Set
            _UDM_CALIBRAZIONE_VOUT = Value
        End Set
    End Property

    Private _PUNTI_DECIMALI_CALIBRAZIONE_VOUT As String
    Public Property PUNTI_DECIMALI_CALIBRAZIONE_VOUT As String
        Get
            Return _PUNTI_DECIMALI_CALIBRAZIONE_VOUT
        End Get
        Set
            _PUNTI_DECIMALI_CALIBRAZIONE_VOUT = Value
        End Set
    End Property

    Private _UDM_CALIBRAZIONE_VOLUME As String
    Public Property UDM_CALIBRAZIONE_VOLUME As String
        Get
            Return _UDM_CALIBRAZIONE_VOLUME
        End Get
        Set
            _UDM_CALIBRAZIONE_VOLUME = Value
        End Set
    End Property

    Private _PUNTI_DECIMALI_CALIBRAZIONE_VOLUME As String
    Public Property PUNTI_DECIMALI_CALIBRAZIONE_VOLUME As String
        Get
            Return _PUNTI_DECIMALI_CALIBRAZIONE_VOLUME
        End Get
        Set
            _PUNTI_DECIMALI_CALIBRAZIONE_VOLUME = Value
        End Set
    End Property

    Private _UDM_CALIBRAZIONE_TEMPO As String
    Public Property UDM_CALIBRAZIONE_TEMPO As String
        Get
            Return _UDM_CALIBRAZIONE_TEMPO
        End Get
        Set
            _UDM_CALIBRAZIONE_TEMPO = Value
        End Set
    End Property

    Private _PUNTI_DECIMALI_CALIBRAZIONE_TEMPO As String
    Public Property PUNTI_DECIMALI_CALIBRAZIONE_TEMPO As String
        Get
            Return _PUNTI_DECIMALI_CALIBRAZIONE_TEMPO
        End Get
        Set
            _PUNTI_DECIMALI_CALIBRAZIONE_TEMPO = Value
        End Set
    End Property

    Private _UDM_IMPOSTAZIONE_PRESSIONE_DIRETTA As String
    Public Property UDM_IMPOSTAZIONE_PRESSIONE_DIRETTA As String
        Get
            Return _UDM_IMPOSTAZIONE_PRESSIONE_DIRETTA
        End Get
        Set
            _UDM_IMPOSTAZIONE_PRESSIONE_DIRETTA = Value
        End Set
    End Property

    ''' <summary>
    ''' Code that binds properties by name, through reflection or data binding, must use this exact
    ''' spelling, which does not follow the pattern of the other decimal-point properties.
    ''' </summary>
    Private _PUNTI_DECIMALI_IMPOSTAZIONE_PRESSIORE_DIRETTA As String
    Public Property PUNTI_DECIMALI_IMPOSTAZIONE_PRESSIORE_DIRETTA As String
        Get
            Return _PUNTI_DECIMALI_IMPOSTAZIONE_PRESSIORE_DIRETTA
        End Get
        Set
            _PUNTI_DECIMALI_IMPOSTAZIONE_PRESSIORE_DIRETTA = Value
        End Set
    End Property

    Private _UDM_IMPOSTAZIONE_VOUT As String
    Public Property UDM_IMPOSTAZIONE_VOUT As String
        Get
            Return _UDM_IMPOSTAZIONE_VOUT
        End Get
        Set
            _UDM_IMPOSTAZIONE_VOUT = Value
        End Set
    End Property

    Private _PUNTI_DECIMALI_IMPOSTAZIONE_VOUT As String
    Public Property PUNTI_DECIMALI_IMPOSTAZIONE_VOUT As String
        Get
            Return _PUNTI_DECIMALI_IMPOSTAZIONE_VOUT
        End Get
        Set
            _PUNTI_DECIMALI_IMPOSTAZIONE_VOUT = Value
        End Set
    End Property

    Private _UDM_IMPOSTAZIONE_VOLUME As String
    Public Property UDM_IMPOSTAZIONE_VOLUME As String
        Get
            Return _UDM_IMPOSTAZIONE_VOLUME
        End Get
        Set
            _UDM_IMPOSTAZIONE_VOLUME = Value
        End Set
    End Property

    Private _PUNTI_DECIMALI_IMPOSTAZIONE_VOLUME As String
    Public Property PUNTI_DECIMALI_IMPOSTAZIONE_VOLUME As String
        Get
            Return _PUNTI_DECIMALI_IMPOSTAZIONE_VOLUME
        End Get
        Set
            _PUNTI_DECIMALI_IMPOSTAZIONE_VOLUME = Value
        End Set
    End Property

    Private _UDM_IMPOSTAZIONE_TEMPO As String
    Public Property UDM_IMPOSTAZIONE_TEMPO As String
        Get
            Return _UDM_IMPOSTAZIONE_TEMPO
        End Get
        Set
            _UDM_IMPOSTAZIONE_TEMPO = Value
        End Set
    End Property

    Private _PUNTI_DECIMALI_IMPOSTAZIONI_TEMPO As String
    Public Property PUNTI_DECIMALI_IMPOSTAZIONI_TEMPO As String
        Get
            Return _PUNTI_DECIMALI_IMPOSTAZIONI_TEMPO
        End Get
        Set
            _PUNTI_DECIMALI_IMPOSTAZIONI_TEMPO = Value
        End Set
    End Property

    ''' <summary>
    ''' The backing field name differs from its property name; the value is a stored string, not
    ''' computed from the decimal-point properties above, so it does not change when they do.
    ''' </summary>
    Private _DIFF_PUNTI_DECIMALI_PRESSIONE_IMPOSTATA_vs_CALIBRAZIONE As String
    Public Property DIFFERENZA_PUNTI_DECIMALI_PRESSIONEvsCALIBRAZIONE As String
        Get
            Return _DIFF_PUNTI_DECIMALI_PRESSIONE_IMPOSTATA_vs_CALIBRAZIONE
        End Get
        Set
            _DIFF_PUNTI_DECIMALI_PRESSIONE_IMPOSTATA_vs_CALIBRAZIONE = Value
        End Set
    End Property

    ''' <summary>
    ''' Also stored rather than derived, so it stays whatever a caller last wrote even after the
    ''' related decimal-point properties change.
    ''' </summary>
    Private _DIFF_PUNTI_DECIMALI_PRESSIONE_VISUALIZZATA_vs_CALIBRAZIONE As String
    Public Property DIFFERENZA_PUNTI_DECIMALI_PRESSIONEVISUALIZZATAvsCALIBRAZIONE As String
        Get
            Return _DIFF_PUNTI_DECIMALI_PRESSIONE_VISUALIZZATA_vs_CALIBRAZIONE
        End Get
        Set
            _DIFF_PUNTI_DECIMALI_PRESSIONE_VISUALIZZATA_vs_CALIBRAZIONE = Value
        End Set
    End Property

    Private _PARAMETRO_TEST As String

    Public Property PARAMETRO_TEST As String
        Get
            Return _PARAMETRO_TEST
        End Get
        Set
            _PARAMETRO_TEST = Value
        End Set
    End Property

    Private _PARAMETRO_SETUP As String
    Public Property PARAMETRO_SETUP As String
        Get
            Return _PARAMETRO_SETUP
        End Get
        Set
            _PARAMETRO_SETUP = Value
        End Set
    End Property

    Private _PARAMETRO_CONTAPEZZI As String
    Public Property PARAMETRO_CONTAPEZZI As String
        Get
            Return _PARAMETRO_CONTAPEZZI
        End Get
        Set
            _PARAMETRO_CONTAPEZZI = Value
        End Set
    End Property

    Private _PARAMETRO_VERSIONE As String
    Public Property PARAMETRO_VERSIONE As String
        Get
            Return _PARAMETRO_VERSIONE
        End Get
        Set
            _PARAMETRO_VERSIONE = Value
        End Set
    End Property

    Private _PARAMETRO_CALIBRAZIONE As String
    Public Property PARAMETRO_CALIBRAZIONE As String
        Get
            Return _PARAMETRO_CALIBRAZIONE
        End Get
        Set
            _PARAMETRO_CALIBRAZIONE = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the other text properties, no format is enforced, so any string a caller writes is
    ''' returned unchanged.
    ''' </summary>
    Private _POSIZIONE_SOTTOMENU As String
    Public Property POSIZIONE_SOTTOMENU As String
        Get
            Return _POSIZIONE_SOTTOMENU
        End Get
        Set
            _POSIZIONE_SOTTOMENU = Value
        End Set
    End Property

    Private _MICRO_ID As String
    Public Property MICRO_ID As String
        Get
            Return _MICRO_ID
        End Get
        Set
            _MICRO_ID = Value
        End Set
    End Property

    ''' <summary>
    ''' False for a new instance; nothing in this class ever sets it, so it turns True only when a
    ''' caller writes it and stays True until a caller clears it.
    ''' </summary>
    Private _ERRORE As Boolean
    Public Property ERRORE As Boolean
        Get
            Return _ERRORE
        End Get
        Set
            _ERRORE = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from CHECKSUM_TOTALE_FW and CHECKSUM_BOOT_FW; no member computes or compares any
    ''' checksum, so all three hold whatever text callers store.
    ''' </summary>
    Private _CHECKSUM As String
    Public Property CHECKSUM As String
        Get
            Return _CHECKSUM
        End Get
        Set
            _CHECKSUM = Value
        End Set
    End Property

End Class
