' Missing own code of the product, written from its callers in this part and in 119, 120, 138, 162 and
' 172: the enumerations of the resource framework, nested in one class (CLSFW_VBRSOCKET inherits it to use
' them unqualified; the other files import FWBO_RESOURCE.CLSFW_PUBLICENUM). The status and log lists are
' the ones of 003_AlterCollation/src/CLSFW_LOG.cs; paper, tray, duplex and orientation values are the
' Windows DEVMODE codes, because the printer classes compare them with the raw codes of the driver.
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class CLSFW_PUBLICENUM

    Public Enum EnumStatusType
        OK = 0
        ERRORE_SCONOSCIUTO = 1
        WEBSGD_NON_CONNESSO = 2
        PATH_NON_VALIDO = 3
        PATH_NON_TROVATO = 4
        CLIENT_NON_RISPONDE = 5
        ERRORE_AVVIO_APPLICAZIONE = 6
        IMPOSSIBILE_COPIARE_FILE = 7
        IMPOSSIBILE_AVVIARE_EXCEL = 8
        QLIKVIEW_IMPOSSIBILE_AGGIUNGERE_FILE = 9
        IMPOSSIBILE_AVVIARE_WORD = 10
        CLIENT_NON_CONNESSO = 11
        TIMEOUT_RISPOSTA = 12
        TIMEOUT_CONNESSIONE = 13
        TIMEOUT_DISCONNESSIONE = 14
        ERRORE_DISCONNESSIONE = 15
        FILE_GIA_APERTO = 16
        FILE_NON_TROVATO = 17
        FILE_ERRORE_TRASFERIMENTO = 18
        FILE_NON_ELIMINABILE = 19
        FILE_NON_LEGGIBILE = 20
        IMPOSSIBILE_TRASFERIRE_FILE_DAL_CLIENT = 21
        ERRORE_PARSING_STRINGA = 22
        IMPOSSIBILE_CREARE_CARTELLA = 23
        IMPOSSIBILE_CANCELLARE_CARTELLA = 24
        FUNZIONE_NON_SUPPORTATA_IN_MODALITA_CLIENT = 25
        WEBMODE_NON_ATTIVO = 26
        ERRORE_NELLA_RICEZIONE_DATI = 27
        NESSUNA_CONNESSIONE_AL_DB = 28
        IMPOSSIBILE_SCRIVERE_LOG_DI_TESTATA = 29
        DATABASE_DRIVER_NON_SUPPORTATO = 30
        STAMPANTE_PAPERSIZE_NON_SUPPORTATA = 31
        STAMPANTE_PROPRIETA_NON_SUPPORTATA = 32
        STAMPANTE_INIZIALIZZAZIONE_IMPOSSIBILE = 33
        STAMPANTE_PREDEFINITA_NON_TROVATA = 34
        STAMPANTE_NON_TROVATA = 35
        STAMPANTE_ELENCO_ALIMENTAZIONI_NON_TROVATO = 36
        STAMPANTE_IMPOSSIBILE_STAMPARE_PDF = 37
        STAMPANTI_IMPOSSIBILE_OTTENERE_ELENCO = 38
        FILE_TESTO_IMPOSSIBILE_APRIRE_IN_LETTURA = 39
        FILE_TESTO_IMPOSSIBILE_APRIRE_IN_SCRITTURA = 40
        FILE_TESTO_RAGGIUNTA_LA_FINE = 41
        FILE_SOLA_LETTURA = 42
        FILE_TESTO_IMPOSSIBILE_SCRIVERE = 43
        VBRSOCKET_IMPOSSIBILE_OTTENERE_NOMEDESKTOP = 44
        VBRSOCKET_IMPOSSIBILE_OTTENERE_INDIRIZZO_PORTA = 45
        VBRSOCKET_IMPOSSIBILE_OTTENERE_CONNESSIONE_SOCKET = 46
        VBRSOCKET_ERRORE_DISCONNESSIONE = 47
        VBRSOCKET_IMPOSSIBILE_INVIARE_DATI = 48
        VBRSOCKET_ERRORE_RICEZIONE_DATI = 49
        FILE_ZIP_IMPOSSIBILE_IMPOSTARE_DIRECTORY_LAVORO = 50
        FILE_ZIP_INDICE_NON_TROVATO = 51
        FILE_ERRORE_CHIUSURA = 52
        FILE_ZIP_IMPOSSIBILE_AGGIUNGERE_FILE = 53
        FILE_ZIP_IMPOSSIBILE_ESTRARRE_FILE = 54
        ACCESSO_NEGATO = 55
        SIGN_ERRORE_LETTURA_RISPOSTA_WEBSGD = 56
        SIGN_RISPOSTA_ERRORE_STATUS_1 = 57
    End Enum

    Public Enum LogMessageType
        TYPE_START = 0
        TYPE_END = 1
        TYPE_INFORMATION = 2
        TYPE_WARNING = 3
        TYPE_ERROR = 4
    End Enum

    Public Enum LogStatus
        LOG_STARTED = 0
        LOG_COMPLETED = 1
        LOG_ERROR = 2
    End Enum

    ''' <summary>
    ''' NONE writes to the database and shows no message box (see CLSFW_LOG.LogWrite).
    ''' </summary>
    Public Enum LogModeType
        DATABASE = 0
        MSGBOX = 1
        ALL = 2
        NONE = 3
    End Enum

    ''' <summary>
    ''' Index into CLSFW_DATABASE.DBDriverString.
    ''' </summary>
    Public Enum EnumDataBaseDriver
        SQLSERVER = 0
        OLEDB = 1
        ODBC = 2
        ORACLE = 3
    End Enum

    Public Enum EnumResourceType
        APPLICATION = 0
        FOLDER = 1
        FILE = 2
        HTTPREQUEST = 3
        PRINTER = 4
        REGISTRY = 5
        TCPSOCKET = 6
    End Enum

    Public Enum EnumResourcePosition
        SERVER = 0
        CLIENT = 1
    End Enum

    Public Enum ResourceVisibility
        EVERYONE = 0
    End Enum

    Public Enum EnumApplication
        GENERIC = 0
        DEFAULTAPPLICATION = 1
        BROWSER = 2
        MSEXCEL = 3
        MSWORD = 4
        QLIKVIEW = 5
    End Enum

    ''' <summary>
    ''' Folders under the installation root (CLSFW_FILEUTILITY.AddFixedFolder). eFixedPath_ROOT (120) and
    ''' fwlogSingleFolder (119) are the names those callers use for ROOT and LOG.
    ''' </summary>
    Public Enum EnumFixedPath
        ROOT = 0
        RISORSE = 1
        XMLTABLES = 2
        WORDAPP = 3
        RUNTIME = 4
        IMMAGINI = 5
        DEVICE = 6
        TEMP = 7
        USERFILETEMP = 8
        USERFILERPT = 9
        CONFIG = 10
        ARCHIVIO = 11
        LOG = 12
        eFixedPath_ROOT = ROOT
        fwlogSingleFolder = LOG
    End Enum

    Public Enum EnumSystemPath
        USERTEMP = 0
        USERDOCUMENTS = 1
        USERDESKTOP = 2
    End Enum

    ''' <summary>
    ''' Codes of the saved "code|value|name" paths (CLSFW_VIRTUALRESOURCE.EditPathToString).
    ''' </summary>
    Public Enum EnumFilesLocation
        FIXED = 0
        SYSTEM = 1
        MANUAL = 2
        SERVER = 3
    End Enum

    ''' <summary>
    ''' OnlyFile is the name 172 uses for FILE.
    ''' </summary>
    Public Enum EnumFileType
        FILE = 0
        TEXT = 1
        ZIP = 2
        XML = 3
        OnlyFile = FILE
    End Enum

    ''' <summary>
    ''' eOpen is the name 120 uses for READ.
    ''' </summary>
    Public Enum EnumOpenFileMode
        READ = 0
        WRITE = 1
        CLOSEFILE = 2
        eOpen = READ
    End Enum

    Public Enum EncodingType
        ANSI = 0
        UTF8 = 1
        DefaultEncoding = 2
        UTF16 = 3
    End Enum

    ''' <summary>
    ''' The DialogResult codes; Action_Ok is the name 172 uses for OK.
    ''' </summary>
    Public Enum EnumUserAction
        OK = 1
        CANCEL = 2
        ABORT = 3
        Action_Ok = OK
    End Enum

    ''' <summary>
    ''' Sent to the client agent as CLSFW_JSONPARSER.DialogType, so the values are the same.
    ''' </summary>
    Public Enum EnumDialogType
        OPENFILE = 2
        SAVEFILE = 3
        OPENFOLDER = 4
    End Enum

    ''' <summary>
    ''' Cast to RegistryValueKind by CLSFW_REGISTRY.SetRegistryValueByType.
    ''' </summary>
    Public Enum EnumRegistryType
        NormalString = 1
    End Enum

    Public Enum TCPConnectionState
        CLOSE = 0
        OPEN = 1
    End Enum

    Public Enum EnumPaperSize
        LETTER = 1
        LETTERSMALL = 2
        TABLOID = 3
        LEDGER = 4
        LEGAL = 5
        STATEMENT = 6
        EXECUTIVE = 7
        A3 = 8
        A4 = 9
        A4SMALL = 10
        A5 = 11
        B4 = 12
        B5 = 13
        FOLIO = 14
        QUARTO = 15
        IN10X14 = 16
        IN11X17 = 17
        NOTE = 18
        ENV_9 = 19
        ENV_10 = 20
        ENV_11 = 21
        ENV_12 = 22
        ENV_14 = 23
        CSHEET = 24
        DSHEET = 25
        ESHEET = 26
        ENV_DL = 27
        ENV_C5 = 28
        ENV_C3 = 29
        ENV_C4 = 30
        ENV_C6 = 31
        ENV_C65 = 32
        ENV_B4 = 33
        ENV_B5 = 34
        ENV_B6 = 35
        ENV_ITALY = 36
        ENV_MONARCH = 37
        ENV_PERSONAL = 38
        FANFOLD_US = 39
        FANFOLD_STD_GERMAN = 40
        FANFOLD_LGL_GERMAN = 41
        ISO_B4 = 42
        JAPANESE_POSTCARD = 43
        IN9X11 = 44
        IN10X11 = 45
        IN15X11 = 46
        ENV_INVITE = 47
        RESERVED_48 = 48
        RESERVED_49 = 49
        LETTER_EXTRA = 50
        LEGAL_EXTRA = 51
        TABLOID_EXTRA = 52
        A4_EXTRA = 53
        LETTER_TRANSVERSE = 54
        A4_TRANSVERSE = 55
        LETTER_EXTRA_TRANSVERSE = 56
        A_PLUS = 57
        B_PLUS = 58
        LETTER_PLUS = 59
        A4_PLUS = 60
        A5_TRANSVERSE = 61
        B5_TRANSVERSE = 62
        A3_EXTRA = 63
        A5_EXTRA = 64
        B5_EXTRA = 65
        A2 = 66
        A3_TRANSVERSE = 67
        A3_EXTRA_TRANSVERSE = 68
        DBL_JAPANESE_POSTCARD = 69
        A6 = 70
        JENV_KAKU2 = 71
        JENV_KAKU3 = 72
        JENV_CHOU3 = 73
        JENV_CHOU4 = 74
        LETTER_ROTATED = 75
        A3_ROTATED = 76
        A4_ROTATED = 77
        A5_ROTATED = 78
        B4_JIS_ROTATED = 79
        B5_JIS_ROTATED = 80
        JAPANESE_POSTCARD_ROTATED = 81
        DBL_JAPANESE_POSTCARD_ROTATED = 82
        A6_ROTATED = 83
        JENV_KAKU2_ROTATED = 84
        JENV_KAKU3_ROTATED = 85
        JENV_CHOU3_ROTATED = 86
        JENV_CHOU4_ROTATED = 87
        B6_JIS = 88
        B6_JIS_ROTATED = 89
        IN12X11 = 90
        JENV_YOU4 = 91
        JENV_YOU4_ROTATED = 92
        P16K = 93
        P32K = 94
        P32KBIG = 95
        PENV_1 = 96
        PENV_2 = 97
        PENV_3 = 98
        PENV_4 = 99
        PENV_5 = 100
        PENV_6 = 101
        PENV_7 = 102
        PENV_8 = 103
        PENV_9 = 104
        PENV_10 = 105
        P16K_ROTATED = 106
        P32K_ROTATED = 107
        P32KBIG_ROTATED = 108
        PENV_1_ROTATED = 109
        PENV_2_ROTATED = 110
        PENV_3_ROTATED = 111
        PENV_4_ROTATED = 112
        PENV_5_ROTATED = 113
        PENV_6_ROTATED = 114
        PENV_7_ROTATED = 115
        PENV_8_ROTATED = 116
        PENV_9_ROTATED = 117
        PENV_10_ROTATED = 118
    End Enum

    Public Enum EnumPaperSource
        AUTO = 0
        UPPER = 1
        LOWER = 2
        MIDDLE = 3
        MANUAL = 4
        ENVELOPE = 5
        MANUALFEED = 6
        AUTOMATICFEED = 7
        TRACTORFEED = 8
        SMALLFORMAT = 9
        LARGEFORMAT = 10
        LARGECAPACITY = 11
        CASSETTE = 14
        FORMSOURCE = 15
    End Enum

    Public Enum EnumDuplex
        DEFAULTDUPLEX = -1
        SIMPLEX = 1
        VERTICAL = 2
        HORIZONTAL = 3
    End Enum

    Public Enum EnumPaperOrientation
        PORTRAIT = 1
        LANDSCAPE = 2
    End Enum

End Class
