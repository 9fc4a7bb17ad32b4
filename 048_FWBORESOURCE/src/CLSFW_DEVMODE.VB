<ComClass(CLSFW_DEVMODE.ClassId, CLSFW_DEVMODE.InterfaceId, CLSFW_DEVMODE.EventsId)> _
Public Class CLSFW_DEVMODE
    Inherits CLSFW_BASE

    Public Const ClassId As String = "285a9cb8-76b1-451a-b839-e26a73a9dec3"
    Public Const InterfaceId As String = "71c010be-f7e1-43d8-a6d0-b7efe992b2fd"
    Public Const EventsId As String = "f1b7a078-8250-4c7e-be50-8da99bc3c727"

    Private _printerName As String = String.Empty
    Private _driverVersion As Int16 = 0
    Private _totalSize As Int32 = 0
    Private _rawData As Byte() = Nothing

    Public Sub New()


    End Sub

    Protected Friend Sub SetPrinterName(ByVal name As String)
        _printerName = name
    End Sub

    Public ReadOnly Property PrinterName() As String
        Get
            Return _printerName
        End Get
    End Property

    Protected Friend Sub SetDriverVersion(ByVal version As Int16)
        _driverVersion = version
    End Sub

    Public ReadOnly Property DriverVersion() As Int16
        Get
            Return _driverVersion
        End Get
    End Property

    Protected Friend Sub SetTotalSize(ByVal size As Int32)
        _totalSize = size
    End Sub

    Public ReadOnly Property TotalSize() As Int32
        Get
            Return _totalSize
        End Get
    End Property

    Protected Friend Sub SetRawData(ByVal data As Byte())
        _rawData = data
    End Sub

    Public ReadOnly Property RawData() As Byte()
        Get
            Return _rawData
        End Get
    End Property

#Region "configurazione stampante"
    Private _paperSize As CLSFW_PUBLICENUM.EnumPaperSize
    Public ReadOnly Property PaperSize As CLSFW_PUBLICENUM.EnumPaperSize
        Get
            Return _paperSize
        End Get
    End Property
    Friend Sub SetPaperSize(ByVal psize As CLSFW_PUBLICENUM.EnumPaperSize)
        _paperSize = psize
    End Sub
#End Region
#Region "configurazione stampante"
    Private _paperSource As CLSFW_PUBLICENUM.EnumPaperSource
    Public ReadOnly Property PaperSource As CLSFW_PUBLICENUM.EnumPaperSource
        Get
            Return _paperSource
        End Get
    End Property
    Friend Sub SetPaperSource(ByVal psource As CLSFW_PUBLICENUM.EnumPaperSource)
        _paperSource = psource
    End Sub
#End Region
#Region "configurazione stampante"
    Private _duplex As CLSFW_PUBLICENUM.EnumDuplex
    Public ReadOnly Property Duplex As CLSFW_PUBLICENUM.EnumDuplex
        Get
            Return _duplex
        End Get
    End Property
    Friend Sub SetDuplex(ByVal pduplex As CLSFW_PUBLICENUM.EnumDuplex)
        _duplex = pduplex
    End Sub
#End Region
#Region "configurazione stampante"
    Private _orientation As CLSFW_PUBLICENUM.EnumPaperOrientation
    Public ReadOnly Property Orientation As CLSFW_PUBLICENUM.EnumPaperOrientation
        Get
            Return _orientation
        End Get
    End Property
    Friend Sub SetOrientation(ByVal porientation As CLSFW_PUBLICENUM.EnumPaperOrientation)
        _orientation = porientation
    End Sub
#End Region
#Region "configurazione stampante"
    Private _copies As Int32
    Public ReadOnly Property Copies As Int32
        Get
            Return _copies
        End Get
    End Property
    Friend Sub SetCopies(ByVal pcopies As Int32)
        _copies = pcopies
    End Sub
#End Region
#Region "configurazione stampante"
    Private _collate As Boolean
    Public ReadOnly Property Collate As Boolean
        Get
            Return _collate
        End Get
    End Property
    Friend Sub SetCollate(ByVal pcollate As Boolean)
        _collate = pcollate
    End Sub
#End Region

    Public Overrides Function ToString() As String
        Return String.Format("PrinterName: {0}, DriverVersion: {1}, " + _
            "TotalSize: {2}, PaperSize: {3}, PaperSource: {4}, Duplex: {5}, Orientation: {6}, Copies: {7}, Collate: {8}", _
            Me.PrinterName, _
            Me.DriverVersion, _
            Me.TotalSize, _
            Me.PaperSize, _
            Me.PaperSource, _
            Me.Duplex, _
            Me.Orientation, _
            Me.Copies, _
            Me.Collate)
    End Function

    Public Function CopyObject() As CLSFW_DEVMODE
        Dim newDevMode As CLSFW_DEVMODE = New CLSFW_DEVMODE()
        newDevMode.SetPrinterName(Me.PrinterName)
        newDevMode.SetDriverVersion(Me.DriverVersion)
        newDevMode.SetTotalSize(Me.TotalSize)
        newDevMode.SetRawData(Me.RawData)

        newDevMode.SetPaperSize(Me.PaperSize)
        newDevMode.SetPaperSource(Me.PaperSource)
        newDevMode.SetDuplex(Me.Duplex)
        newDevMode.SetOrientation(Me.Orientation)
        newDevMode.SetCopies(Me.Copies)
        newDevMode.SetCollate(Me.Collate)

        Return newDevMode
    End Function

    Protected Overloads Function Equals(ByVal other As CLSFW_DEVMODE) As Boolean
        Return String.Equals(_printerName, other._printerName) AndAlso _driverVersion = other._driverVersion AndAlso _totalSize = other._totalSize AndAlso _paperSize = other._paperSize AndAlso _duplex = other._duplex AndAlso _orientation = other._orientation AndAlso _copies = other._copies AndAlso _collate.Equals(other._collate)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If ReferenceEquals(Nothing, obj) Then
            Return False
        End If
        If ReferenceEquals(Me, obj) Then
            Return True
        End If
        If obj.[GetType]() IsNot Me.[GetType]() Then
            Return False
        End If
        Return Equals(DirectCast(obj, CLSFW_DEVMODE))
    End Function

    Public Overrides Function GetHashCode() As Int32
        Return CInt(((CInt(((CInt(((CInt(((CInt(((CInt(((CInt((_printerName.GetHashCode() * 397L) Mod Int32.MaxValue) Xor _driverVersion.GetHashCode()) * 397L) Mod Int32.MaxValue) Xor _totalSize) * 397L) Mod Int32.MaxValue) Xor CInt(_paperSize)) * 397L) Mod Int32.MaxValue) Xor CInt(_duplex)) * 397L) Mod Int32.MaxValue) Xor CInt(_orientation)) * 397L) Mod Int32.MaxValue) Xor _copies) * 397L) Mod Int32.MaxValue) Xor _collate.GetHashCode()
    End Function

    ''' <summary>
    ''' Make changes to this devmode object
    ''' </summary>
    Public Sub MakeChanges(ByVal pOrientation As CLSFW_PUBLICENUM.EnumPaperOrientation, ByVal pPaperSize As CLSFW_PUBLICENUM.EnumPaperSize, ByVal pPaperSource As CLSFW_PUBLICENUM.EnumPaperSource, ByVal pDuplex As CLSFW_PUBLICENUM.EnumDuplex)
        Me.SetOrientation(pOrientation)
        Me.SetPaperSize(pPaperSize)
        Me.SetPaperSource(pPaperSource)
        Me.SetDuplex(pDuplex)


        Dim DevmodeManager As Native.DevmodeManager = New Native.DevmodeManager()
        DevmodeManager.UpdateRawData(CType(Me, CLSFW_DEVMODE))

    End Sub

End Class
