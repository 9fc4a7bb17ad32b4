''' <summary>
''' Identificativo della view
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.Guid("97987A6C-26F7-4FC7-9A07-BFE89CE70F25")> _
Public Enum ViewTypeEnum4
    ''' <summary>
    ''' Sinottico degli impianti
    ''' </summary>
    SinotticoImpianti = 0

    ''' <summary>
    ''' Sinottico degli operatori
    ''' </summary>
    SinotticoOperatori

    ''' <summary>
    ''' Situazione degli ordini
    ''' </summary>
    SitOrd

    ''' <summary>
    ''' Ordini in macchina
    ''' </summary>
    OrdInMacc

    ''' <summary>
    ''' Ordini sospesi
    ''' </summary>
    OrdSosp

    ''' <summary>
    '''  Dich Di Prod
    ''' </summary>
    DichDiProd

    ''' <summary>
    ''' Fermi per macchina
    ''' </summary>
    FermiPerMacc

    ''' <summary>
    ''' Fermi per operatore
    ''' </summary>
    FermiPerOper

    ''' <summary>
    ''' Scarti
    ''' </summary>
    Scarti

    ''' <summary>
    ''' Materiali scartati
    ''' </summary>
    MatScar

    ''' <summary>
    ''' Interrogazione lotti
    ''' </summary>
    IntLotti

    ''' <summary>
    ''' Statistiche di produzione
    ''' </summary>
    StatProd

    ''' <summary>
    ''' Statistiche dei fermi
    ''' </summary>
    StatFermi

    ''' <summary>
    ''' Statistiche degli scarti
    ''' </summary>
    StatScarti

    ''' <summary>
    ''' IntParamEstODL
    ''' </summary>
    IntParamEstODL

    ''' <summary>
    ''' IntParamEstRis
    ''' </summary>
    IntParamEstRis

    ''' <summary>
    ''' Presenze
    ''' </summary>
    IntPresenze
    ''' <summary>
    ''' IntOreDip
    ''' </summary>
    IntOreDip

    ''' <summary>
    ''' StatDichImpResp
    ''' </summary>
    IntStatoImpDich

    ''' <summary>
    ''' Members count up from 0, so this one is 19. COM hosts pass these values as integers.
    ''' Inserting, removing or reordering members changes which view an existing caller opens, so
    ''' new views belong at the end.
    ''' </summary>
    EventiDiProdConf

End Enum
