''' <summary>
''' Turns integer printer setting codes for paper size, paper source and duplex mode into display
''' labels. The constructor fills three private lookup tables once, each keyed by the matching
''' CLSFW_PUBLICENUM enumeration. Each public Get...Description method first checks that the integer
''' names a member of its enumeration, then indexes its table, and returns an empty string when the
''' check fails. Callers only need to construct an instance and can then call the lookups in any
''' order, because nothing changes the tables after construction. The class is marked serializable,
''' so the filled tables are stored and restored along with an instance.
''' </summary>
<Serializable()> _
Class CLSFW_PRINTERUTILITY
    ''' <summary>
    ''' Paper source labels keyed by enum member, filled only by AddPaperSourceDictionary and read
    ''' only by GetPaperSourceDescription. Like the other two tables it has no initializer, so it
    ''' stays Nothing until the constructor runs.
    ''' </summary>
    Dim PaperSourceDictionary As Dictionary(Of CLSFW_PUBLICENUM.EnumPaperSource, String)
    ''' <summary>
    ''' Paper size labels, filled by AddPaperSizeDictionary and read by GetPaperSizeDescription.
    ''' Descriptions are not unique (the two reserved entries share one text), so the table maps
    ''' only one way, from code to label.
    ''' </summary>
    Dim PaperSizeDictionary As Dictionary(Of CLSFW_PUBLICENUM.EnumPaperSize, String)
    ''' <summary>
    ''' Duplex labels, filled by AddDuplexDictionary and read by GetDuplexDescription. Its texts are
    ''' in Italian, unlike the English labels of the other two tables, and they are returned exactly
    ''' as stored.
    ''' </summary>
    Dim DuplexDictionary As Dictionary(Of CLSFW_PUBLICENUM.EnumDuplex, String)
    ''' <summary>
    ''' Builds all three tables before the instance is used. Each lookup method indexes its table
    ''' directly, so skipping a call here would leave that field Nothing and make the matching
    ''' lookup fail. The order of the three calls does not matter, because each one touches a
    ''' separate field.
    ''' </summary>
    Public Sub New()
        AddPaperSizeDictionary()
        AddPaperSourceDictionary()
        AddDuplexDictionary()
    End Sub
    ''' <summary>
    ''' Creates a fresh paper size table and adds one entry per listed member. Dictionary.Add throws
    ''' ArgumentException on a repeated key, so two members with the same underlying value, or a
    ''' member listed twice, would make the constructor throw. A member of EnumPaperSize that is
    ''' left out of this list still passes the IsDefined check in GetPaperSizeDescription, and then
    ''' throws at the indexer.
    ''' </summary>
    Private Sub AddPaperSizeDictionary()
        PaperSizeDictionary = New Dictionary(Of CLSFW_PUBLICENUM.EnumPaperSize, String)
        ' Example: passing the integer value of EnumPaperSize.LETTER to GetPaperSizeDescription
        ' passes IsDefined, converts back to LETTER as the key, and returns this text.
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LETTER, "US Letter 8 1/2 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LETTERSMALL, "US Letter Small 8 1/2 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.TABLOID, "US Tabloid 11 x 17 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LEDGER, "US Ledger 17 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LEGAL, "US Legal 8 1/2 x 14 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.STATEMENT, "US Statement 5 1/2 x 8 1/2 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.EXECUTIVE, "Executive 7 1/4 x 10 1/2 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A3, "A3 297 x 420 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A4, "A4 210 x 297 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A4SMALL, "A4 Small 210 x 297 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A5, "A5 148 x 210 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B4, "B4 (JIS) 257 x 364 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B5, "B5 (JIS) 182 x 257 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.FOLIO, "Folio 8 1/2 x 13 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.QUARTO, "Quarto 215 x 275 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.IN10X14, "10 x 14 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.IN11X17, "11 x 17 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.NOTE, "US Note 8 1/2 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_9, "US Envelope #9 3 7/8 x 8 7/8")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_10, "US Envelope #10 4 1/8 x 9 1/2")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_11, "US Envelope #11 4 1/2 x 10 3/8")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_12, "US Envelope #12 4 3/4 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_14, "US Envelope #14 5 x 11 1/2")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.CSHEET, "C size sheet")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.DSHEET, "D size sheet")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ESHEET, "E size sheet")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_DL, "Envelope DL 110 x 220mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_C5, "Envelope C5 162 x 229 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_C3, "Envelope C3 324 x 458 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_C4, "Envelope C4 229 x 324 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_C6, "Envelope C6 114 x 162 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_C65, "Envelope C65 114 x 229 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_B4, "Envelope B4 250 x 353 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_B5, "Envelope B5 176 x 250 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_B6, "Envelope B6 176 x 125 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_ITALY, "Envelope 110 x 230 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_MONARCH, "US Envelope Monarch 3.875 x 7.5 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_PERSONAL, "6 3/4 US Envelope 3 5/8 x 6 1/2 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.FANFOLD_US, "US Std Fanfold 14 7/8 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.FANFOLD_STD_GERMAN, "German Std Fanfold 8 1/2 x 12 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.FANFOLD_LGL_GERMAN, "German Legal Fanfold 8 1/2 x 13 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ISO_B4, "B4 (ISO) 250 x 353 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JAPANESE_POSTCARD, "Japanese Postcard 100 x 148 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.IN9X11, "9 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.IN10X11, "10 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.IN15X11, "15 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.ENV_INVITE, "Envelope Invite 220 x 220 mm")
        ' Both reserved members get the same placeholder text. Their keys are still distinct, so
        ' Add accepts them, and callers receive this text rather than an empty string for these
        ' codes.
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.RESERVED_48, "RESERVED--DO NOT USE")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.RESERVED_49, "RESERVED--DO NOT USE")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LETTER_EXTRA, "US Letter Extra 9 1/2 x 12 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LEGAL_EXTRA, "US Legal Extra 9 1/2 x 15 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.TABLOID_EXTRA, "US Tabloid Extra 11.69 x 18 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A4_EXTRA, "A4 Extra 9.27 x 12.69 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LETTER_TRANSVERSE, "Letter Transverse 8 1/2 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A4_TRANSVERSE, "A4 Transverse 210 x 297 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LETTER_EXTRA_TRANSVERSE, "Letter Extra Transverse 9 1/2 x 12 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A_PLUS, "SuperA/SuperA/A4 227 x 356 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B_PLUS, "SuperB/SuperB/A3 305 x 487 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LETTER_PLUS, "US Letter Plus 8.5 x 12.69 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A4_PLUS, "A4 Plus 210 x 330 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A5_TRANSVERSE, "A5 Transverse 148 x 210 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B5_TRANSVERSE, "B5 (JIS) Transverse 182 x 257 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A3_EXTRA, "A3 Extra 322 x 445 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A5_EXTRA, "A5 Extra 174 x 235 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B5_EXTRA, "B5 (ISO) Extra 201 x 276 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A2, "A2 420 x 594 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A3_TRANSVERSE, "A3 Transverse 297 x 420 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A3_EXTRA_TRANSVERSE, "A3 Extra Transverse 322 x 445 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.DBL_JAPANESE_POSTCARD, "Japanese Double Postcard 200 x 148 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A6, "A6 105 x 148 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_KAKU2, "Japanese Envelope Kaku #2")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_KAKU3, "Japanese Envelope Kaku #3")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_CHOU3, "Japanese Envelope Chou #3")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_CHOU4, "Japanese Envelope Chou #4")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.LETTER_ROTATED, "Letter Rotated 11 x 8 1/2 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A3_ROTATED, "A3 Rotated 420 x 297 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A4_ROTATED, "A4 Rotated 297 x 210 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A5_ROTATED, "A5 Rotated 210 x 148 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B4_JIS_ROTATED, "B4 (JIS) Rotated 364 x 257 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B5_JIS_ROTATED, "B5 (JIS) Rotated 257 x 182 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JAPANESE_POSTCARD_ROTATED, "Japanese Postcard Rotated 148 x 100 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.DBL_JAPANESE_POSTCARD_ROTATED, "Double Japanese Postcard Rotated 148 x 200 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.A6_ROTATED, "A6 Rotated 148 x 105 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_KAKU2_ROTATED, "Japanese Envelope Kaku #2 Rotated")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_KAKU3_ROTATED, "Japanese Envelope Kaku #3 Rotated")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_CHOU3_ROTATED, "Japanese Envelope Chou #3 Rotated")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_CHOU4_ROTATED, "Japanese Envelope Chou #4 Rotated")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B6_JIS, "B6 (JIS) 128 x 182 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.B6_JIS_ROTATED, "B6 (JIS) Rotated 182 x 128 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.IN12X11, "12 x 11 in")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_YOU4, "Japanese Envelope You #4")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.JENV_YOU4_ROTATED, "Japanese Envelope You #4 Rotated")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.P16K, "PRC 16K 146 x 215 mm")
        ' The normal and Big 32K entries carry the same dimensions in their text, so only the name
        ' part tells them apart.
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.P32K, "PRC 32K 97 x 151 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.P32KBIG, "PRC 32K(Big) 97 x 151 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_1, "PRC Envelope #1 102 x 165 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_2, "PRC Envelope #2 102 x 176 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_3, "PRC Envelope #3 125 x 176 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_4, "PRC Envelope #4 110 x 208 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_5, "PRC Envelope #5 110 x 220 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_6, "PRC Envelope #6 120 x 230 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_7, "PRC Envelope #7 160 x 230 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_8, "PRC Envelope #8 120 x 309 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_9, "PRC Envelope #9 229 x 324 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_10, "PRC Envelope #10 324 x 458 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.P16K_ROTATED, "PRC 16K Rotated")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.P32K_ROTATED, "PRC 32K Rotated")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.P32KBIG_ROTATED, "PRC 32K(Big) Rotated")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_1_ROTATED, "PRC Envelope #1 Rotated 165 x 102 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_2_ROTATED, "PRC Envelope #2 Rotated 176 x 102 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_3_ROTATED, "PRC Envelope #3 Rotated 176 x 125 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_4_ROTATED, "PRC Envelope #4 Rotated 208 x 110 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_5_ROTATED, "PRC Envelope #5 Rotated 220 x 110 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_6_ROTATED, "PRC Envelope #6 Rotated 230 x 120 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_7_ROTATED, "PRC Envelope #7 Rotated 230 x 160 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_8_ROTATED, "PRC Envelope #8 Rotated 309 x 120 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_9_ROTATED, "PRC Envelope #9 Rotated 324 x 229 mm")
        PaperSizeDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSize.PENV_10_ROTATED, "PRC Envelope #10 Rotated 458 x 324 mm")
    End Sub


    ''' <summary>
    ''' Creates the paper source table with one label per listed member. As in the paper size table,
    ''' a repeated key would make Add throw during construction.
    ''' </summary>
    Private Sub AddPaperSourceDictionary()
        PaperSourceDictionary = New Dictionary(Of CLSFW_PUBLICENUM.EnumPaperSource, String)
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.AUTO, "Auto")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.UPPER, "Upper")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.LOWER, "Lower")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.MIDDLE, "Middle")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.MANUAL, "Manual")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.ENVELOPE, "Envelope")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.MANUALFEED, "Manual Feed")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.AUTOMATICFEED, "Automatic Feed")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.TRACTORFEED, "Tractor Feed")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.SMALLFORMAT, "Small Format")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.LARGEFORMAT, "Large Format")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.LARGECAPACITY, "Large Capacity")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.CASSETTE, "Cassette")
        PaperSourceDictionary.Add(CLSFW_PUBLICENUM.EnumPaperSource.FORMSOURCE, "Form Source")
    End Sub

    ''' <summary>
    ''' Creates the duplex table with four entries. GetDuplexDescription can return a label only for
    ''' members added here.
    ''' </summary>
    Private Sub AddDuplexDictionary()
        DuplexDictionary = New Dictionary(Of CLSFW_PUBLICENUM.EnumDuplex, String)
        DuplexDictionary.Add(CLSFW_PUBLICENUM.EnumDuplex.DEFAULTDUPLEX, "Default")
        DuplexDictionary.Add(CLSFW_PUBLICENUM.EnumDuplex.SIMPLEX, "Semplice-No Fronte/Retro")
        DuplexDictionary.Add(CLSFW_PUBLICENUM.EnumDuplex.VERTICAL, "Fronte/Retro Verticale")
        DuplexDictionary.Add(CLSFW_PUBLICENUM.EnumDuplex.HORIZONTAL, "Fronte/Retro Orizzontale")
    End Sub

    ''' <summary>
    ''' Accepts a raw Integer and validates it itself. Enum.IsDefined rejects any integer that is
    ''' not the value of an EnumPaperSize member, so such input yields an empty string instead of a
    ''' KeyNotFoundException. Unlike GetPaperSourceDescription, nothing here catches exceptions, so
    ''' an exception from the check or the lookup reaches the caller.
    ''' </summary>
    Public Function GetPaperSizeDescription(ByVal PaperSize As Integer) As String
        If System.Enum.IsDefined(GetType(CLSFW_PUBLICENUM.EnumPaperSize), PaperSize) Then
            ' The Integer is converted implicitly to EnumPaperSize to match the key type, which
            ' the compiler allows only with Option Strict Off. A defined member that was never
            ' added in AddPaperSizeDictionary throws KeyNotFoundException here.
            Return PaperSizeDictionary(PaperSize)
        Else
            ' An empty string is the only signal of an unknown code. It cannot be mistaken for a
            ' real label, because every stored description is non-empty.
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Follows the same check-then-index flow as GetPaperSizeDescription, but inside a Try block.
    ''' Any exception from the check or the lookup is logged and turned into an empty string, so
    ''' callers cannot tell a failed lookup from an undefined code.
    ''' </summary>
    Public Function GetPaperSourceDescription(ByVal PaperSource As Integer) As String
        Try
            If System.Enum.IsDefined(GetType(CLSFW_PUBLICENUM.EnumPaperSource), PaperSource) Then
                Return PaperSourceDictionary(PaperSource)
            Else
                Return ""
            End If
        Catch ex As Exception
            ' Logs under the PRINTER category, with the exception message appended directly after
            ' the method name and no separator between them.
            LogDebug("PRINTER", "GetPaperSourceDescription" & ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Works like GetPaperSizeDescription against the four-entry duplex table. Undefined integers
    ''' give an empty string, and exceptions are not caught.
    ''' </summary>
    Public Function GetDuplexDescription(ByVal Duplex As Integer) As String
        If System.Enum.IsDefined(GetType(CLSFW_PUBLICENUM.EnumDuplex), Duplex) Then
            ' The key is formed by an implicit Integer-to-EnumDuplex conversion. For example, the
            ' integer value of EnumDuplex.SIMPLEX passes IsDefined and returns "Semplice-No
            ' Fronte/Retro".
            Return DuplexDictionary(Duplex)
        Else
            Return ""
        End If
    End Function

End Class
