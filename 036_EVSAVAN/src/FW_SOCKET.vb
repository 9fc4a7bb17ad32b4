''' <summary>
''' Carries the outcome of a call in a form COM clients can use: a status flag, a return code, error
''' text, an id, the login id and a token. It also holds the users, groups, companies, application
''' versions, anagrafiche and key/value data gathered for that call. Code in the same assembly fills
''' it through the Friend Add methods and the Friend Data property, and outside callers only read it
''' back. Each collection property returns a new array built from the private list, so callers
''' cannot add or remove entries, although the objects inside are shared.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("cf1810c8-b1a9-47de-b37f-33b18d9402b0", "adf202d7-c43e-4c20-8ed2-7294b01e6963", "cc22ce18-8fb7-4514-9a46-d24fea8f300f")>
Public Class CLSFW_RET_PROCEDURA
  ''' <summary>
  ''' These three constants must match the GUIDs in the ComClass attribute above, because COM
  ''' registration identifies the class, its interface and its events by them; changing any one
  ''' breaks clients built against the old values.
  ''' </summary>
  Public Const ClassId As String = "cf1810c8-b1a9-47de-b37f-33b18d9402b0"
  Public Const InterfaceId As String = "adf202d7-c43e-4c20-8ed2-7294b01e6963"
  Public Const EventsId As String = "cc22ce18-8fb7-4514-9a46-d24fea8f300f"


  Private _retCodeField As Integer
  Private _errCodField As String
  Private _bp090IdField As Integer
  Private _isError As Boolean
  Private _exceptionData1 As String

  ''' <summary>
  ''' A fresh instance reports no error and a return code of -1, so a caller can tell that no code
  ''' was ever set apart from a real 0.
  ''' </summary>
  Public Sub New()

    _isError = False
    _retCodeField = -1
  End Sub

  Public Property IsError() As Boolean
    Get
      Return _isError
    End Get
    Set(ByVal value As Boolean)
      _isError = value
    End Set
  End Property

  Public Property ExceptionData As String
    Get
      Return _exceptionData1
    End Get
    Set(value As String)
      _exceptionData1 = value
    End Set
  End Property

  Public Property RetCodeField() As Integer
    Get
      Return _retCodeField
    End Get
    Set(ByVal value As Integer)
      _retCodeField = value
    End Set
  End Property

  Public Property ErrCodField() As String
    Get
      Return _errCodField
    End Get
    Set(ByVal Value As String)
      _errCodField = Value
    End Set
  End Property

  Public Property bp090_idField() As Integer
    Get
      Return _bp090IdField
    End Get
    Set(ByVal Value As Integer)
      _bp090IdField = Value
    End Set
  End Property

  Public Property login_id As String

  Public Property Token As String

  ''' <summary>
  ''' Users, Groups, Companies, Versions and Anagrafiche are each backed by a list like this one,
  ''' which is created with the object and never replaced, so none of them is ever Nothing and an
  ''' empty result is an empty array.
  ''' </summary>
  Private _users As New List(Of CLSFW_USER)
  Public ReadOnly Property Users As CLSFW_USER()
    Get
      Return _users.ToArray
    End Get
  End Property

  Private _groups As New List(Of CLSFW_GROUP)
  Public ReadOnly Property Groups As CLSFW_GROUP()
    Get
      Return _groups.ToArray
    End Get
  End Property

  Private _companies As New List(Of CLSFW_COMPANY)
  Public ReadOnly Property Companies As CLSFW_COMPANY()
    Get
      Return _companies.ToArray
    End Get
  End Property

  ''' <summary>
  ''' Builds the user from name and id, appends it and returns the same instance so the caller can
  ''' keep setting properties on it after it is stored; duplicates are not checked, so adding the
  ''' same id twice gives two entries.
  ''' </summary>
  Friend Function AddUser(name As String, id As Integer) As CLSFW_USER
    Dim retVal As New CLSFW_USER(name, id)
    _users.Add(retVal)
    Return retVal
  End Function

  Friend Function AddGroup(name As String, id As Integer) As CLSFW_GROUP
    Dim retVal As New CLSFW_GROUP(name, id)
    _groups.Add(retVal)
    Return retVal
  End Function

  ''' <summary>
  ''' Same pattern as AddUser, with the company code as a third value passed straight to the
  ''' constructor.
  ''' </summary>
  Friend Function AddCompany(name As String, id As Integer, code As Integer) As CLSFW_COMPANY
    Dim retVal As New CLSFW_COMPANY(name, id, code)
    _companies.Add(retVal)
    Return retVal
  End Function

  Private _versions As New List(Of CLSFW_VERSION)
  ''' <summary>
  ''' Versions has no matching public setter, so this is the only way entries get into the Versions
  ''' array.
  ''' </summary>
  Friend Function AddAppVersion(application As String, version As Integer) As CLSFW_VERSION
    Dim retVal As New CLSFW_VERSION(application, version)
    _versions.Add(retVal)
    Return retVal
  End Function

  Private _anagrafiche As New List(Of CLSFW_ANAGRAFICA)
  ''' <summary>
  ''' Unlike the other Add methods, this stores an object the caller already built, so later changes
  ''' the caller makes to it show up in Anagrafiche.
  ''' </summary>
  Friend Sub AddAnagrafica(anag As CLSFW_ANAGRAFICA)
    _anagrafiche.Add(anag)
  End Sub



  ''' <summary>
  ''' Created with the object and only exposed Friend, so filling the key/value elements is left to
  ''' code in this assembly; outside callers read them through DataElements and DataElementValue.
  ''' </summary>
  Private _data As New CLSFW_DATA

  Friend ReadOnly Property Data As CLSFW_DATA
    Get
      Return _data
    End Get
  End Property

  ''' <summary>
  ''' The index goes straight to the elements collection with no range check, so an out-of-range
  ''' index fails with whatever that collection raises.
  ''' </summary>
  Public ReadOnly Property DataElements(ByVal index As Integer) As CLSFW_BASEKEYVAL
    Get
      Return _data.elements(index)
    End Get
  End Property

  ''' <summary>
  ''' Looks a value up by key with a linear scan and returns the value of the first element whose
  ''' key matches, so later duplicates of a key are never reached.
  ''' </summary>
  Public ReadOnly Property DataElementValue(ByVal key As String) As String
    Get
      ' Guards the case where the elements collection was never created, which falls through to
      ' the empty-string result instead of failing.
      If _data.elements IsNot Nothing Then
        For i As Int16 = 0 To _data.elements.Count - 1
          ' The string comparison follows the project's Option Compare setting, which decides
          ' whether keys differing only in case are treated as equal.
          If _data.elements(i).key = key Then Return _data.elements(i).value
        Next i
      End If
      ' An empty string is returned both when the key is absent and when it is present with an
      ' empty value, so callers cannot tell these two cases apart.
      Return ""
    End Get
  End Property


  Public ReadOnly Property Versions As CLSFW_VERSION()
    Get
      Return _versions.ToArray
    End Get
  End Property


  Public ReadOnly Property Anagrafiche As CLSFW_ANAGRAFICA()
    Get
      Return _anagrafiche.ToArray
    End Get
  End Property


End Class

''' <summary>
''' Holds one user name and id for the Users list, with its own COM identity so it can be passed to
''' COM clients.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("d0a7bd37-dc59-403b-bcb2-778f016bc832", "229df0fc-3a02-491d-b66b-0920aebc672c", "9156e265-e7f9-4e89-9039-41351109d6e9")>
Public Class CLSFW_USER
  Public Const ClassId As String = "d0a7bd37-dc59-403b-bcb2-778f016bc832"
  Public Const InterfaceId As String = "229df0fc-3a02-491d-b66b-0920aebc672c"
  Public Const EventsId As String = "9156e265-e7f9-4e89-9039-41351109d6e9"


  Public Sub New() 'serve chiamato costruttore vuoto se lo definite chiamate anche i costruttori padre, verificare che il costruttore della classe padre non sia public
  End Sub


  ''' <summary>
  ''' Used by AddUser; assigning the fields directly means the stored values come in exactly as
  ''' passed.
  ''' </summary>
  Public Sub New(name As String, id As Integer)
    _username = name
    _userid = id
  End Sub

  Private _username As String

  Public Property UserName As String
    Get
      Return _username
    End Get
    Set(ByVal value As String)
      _username = value
    End Set
  End Property

  Private _userid As String
  Public Property UserId As Integer
    Get
      Return _userid
    End Get
    Set(ByVal value As Integer)
      _userid = value
    End Set
  End Property
End Class

''' <summary>
''' Holds one group name and id for the Groups list, built the same way as the user class.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("e7a7a1d6-4d8c-495c-8fe5-21e73ff77113", "9b43a248-ea63-4b8e-9991-2aa6f6d4f941", "a0ab1d69-8352-40c1-a03f-3756117ae5e3")>
Public Class CLSFW_GROUP
  Public Const ClassId As String = "e7a7a1d6-4d8c-495c-8fe5-21e73ff77113"
  Public Const InterfaceId As String = "9b43a248-ea63-4b8e-9991-2aa6f6d4f941"
  Public Const EventsId As String = "a0ab1d69-8352-40c1-a03f-3756117ae5e3"


  Public Sub New() 'serve chiamato costruttore vuoto se lo definite chiamate anche i costruttori padre, verificare che il costruttore della classe padre non sia public
  End Sub


  Public Sub New(name As String, id As Integer)
    _groupname = name
    _groupid = id
  End Sub

  Private _groupname As String

  Public Property GroupName As String
    Get
      Return _groupname
    End Get
    Set(ByVal value As String)
      _groupname = value
    End Set
  End Property

  Private _groupid As String
  Public Property GroupId As Integer
    Get
      Return _groupid
    End Get
    Set(ByVal value As Integer)
      _groupid = value
    End Set
  End Property
End Class

''' <summary>
''' Holds one company's name, id and numeric code for the Companies list.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("a1b6ea22-c78a-4229-bae3-459e29f04047", "03571841-b456-434a-bbdd-cbe4657cc606", "e9b00550-3f62-4f58-95b1-950f5dbf3fd5")>
Public Class CLSFW_COMPANY
  Public Const ClassId As String = "a1b6ea22-c78a-4229-bae3-459e29f04047"
  Public Const InterfaceId As String = "03571841-b456-434a-bbdd-cbe4657cc606"
  Public Const EventsId As String = "e9b00550-3f62-4f58-95b1-950f5dbf3fd5"


  Public Sub New() 'serve chiamato costruttore vuoto se lo definite chiamate anche i costruttori padre, verificare che il costruttore della classe padre non sia public
  End Sub


  ''' <summary>
  ''' Used by AddCompany; all three values are stored directly, and the parameterless constructor
  ''' above leaves them at Nothing and 0.
  ''' </summary>
  Public Sub New(name As String, id As Integer, code As Integer)
    _companyname = name
    _companyid = id
    _companycode = code
  End Sub

  Private _companyname As String

  Public Property CompanyName As String
    Get
      Return _companyname
    End Get
    Set(value As String)
      _companyname = value
    End Set
  End Property

  Private _companyid As Integer

  Public Property CompanyId As Integer
    Get
      Return _companyid
    End Get
    Set(value As Integer)
      _companyid = value
    End Set
  End Property

  Private _companycode As Integer
  Public Property CompanyCode As Integer
    Get
      Return _companycode
    End Get
    Set(value As Integer)
      _companycode = value
    End Set
  End Property
End Class

''' <summary>
''' Pairs an application name with an integer version number for the Versions list.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("6b830d1f-719a-450b-a98b-854f203b6f36", "83fa65cf-68a9-4278-b15b-d753311a90c7", "44b19908-5fcc-43e6-a8c4-38e96d46bbd3")>
Public Class CLSFW_VERSION
  Public Const ClassId As String = "6b830d1f-719a-450b-a98b-854f203b6f36"
  Public Const InterfaceId As String = "83fa65cf-68a9-4278-b15b-d753311a90c7"
  Public Const EventsId As String = "44b19908-5fcc-43e6-a8c4-38e96d46bbd3"


  Public Sub New() 'serve chiamato costruttore vuoto se lo definite chiamate anche i costruttori padre, verificare che il costruttore della classe padre non sia public
  End Sub


  ''' <summary>
  ''' Used by AddAppVersion, which is the only shown path that creates a version with values.
  ''' </summary>
  Public Sub New(application As String, version As Integer)
    _application = application
    _version = version
  End Sub

  Private _application As String

  Public Property Application As String
    Get
      Return _application
    End Get
    Set(value As String)
      _application = value
    End Set
  End Property

  Private _version As Integer
  Public Property Version As Integer
    Get
      Return _version
    End Get
    Set(ByVal value As Integer)
      _version = value
    End Set
  End Property
End Class

''' <summary>
''' Holds one anagrafica record with tax code, VAT number, names and ids, all kept as strings;
''' unlike the other classes it has no filling constructor and is populated by setting properties
''' before AddAnagrafica.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("cabe7dd4-cdfb-4c1d-9d0e-83d9c63246af", "32a01427-1216-4669-8342-8bc831216d39", "38ff2dd7-5bde-4b11-81ca-4007a898764e")>
Public Class CLSFW_ANAGRAFICA

  Public Const ClassId As String = "cabe7dd4-cdfb-4c1d-9d0e-83d9c63246af"
  Public Const InterfaceId As String = "32a01427-1216-4669-8342-8bc831216d39"
  Public Const EventsId As String = "38ff2dd7-5bde-4b11-81ca-4007a898764e"

  ''' <summary>
  ''' The id fields are strings, not integers, so ids keep whatever text form they were given,
  ''' leading zeros included.
  ''' </summary>
  Private _codicefiscale As String
  Private _codicefiscale_es As String
  Private _cognomeragsoc As String
  Private _denominazione As String
  Private _id_anagrafica As String
  Private _id_azienda As String
  Private _id_master As String
  Private _nome As String
  Private _partitaiva As String
  Private _partitaiva_es As String

  ''' <summary>
  ''' Leaves every field Nothing, so a property that was never set reads back as Nothing rather than
  ''' an empty string.
  ''' </summary>
  Sub New()

  End Sub

  Public Property CodiceFiscale() As String
    Get
      Return _codicefiscale
    End Get
    Set(ByVal strValue As String)
      _codicefiscale = strValue
    End Set
  End Property

  Public Property CodiceFiscaleEs() As String
    Get
      Return _codicefiscale_es
    End Get
    Set(ByVal strValue As String)
      _codicefiscale_es = strValue
    End Set
  End Property

  Public Property CognomeRagSoc() As String
    Get
      Return _cognomeragsoc
    End Get
    Set(ByVal strValue As String)
      _cognomeragsoc = strValue
    End Set
  End Property

  Public Property Denominazione() As String
    Get
      Return _denominazione
    End Get
    Set(ByVal strValue As String)
      _denominazione = strValue
    End Set
  End Property

  Public Property IdAnagrafica() As String
    Get
      Return _id_anagrafica
    End Get
    Set(ByVal strValue As String)
      _id_anagrafica = strValue
    End Set
  End Property

  Public Property IdAzienda() As String
    Get
      Return _id_azienda
    End Get
    Set(ByVal strValue As String)
      _id_azienda = strValue
    End Set
  End Property

  Public Property IdMaster() As String
    Get
      Return _id_master
    End Get
    Set(ByVal strValue As String)
      _id_master = strValue
    End Set
  End Property

  Public Property Nome() As String
    Get
      Return _nome
    End Get
    Set(ByVal strValue As String)
      _nome = strValue
    End Set
  End Property

  Public Property PartitaIva() As String
    Get
      Return _partitaiva
    End Get
    Set(ByVal strValue As String)
      _partitaiva = strValue
    End Set
  End Property


  Public Property PartitaIvaEs() As String
    Get
      Return _partitaiva_es
    End Get
    Set(ByVal strValue As String)
      _partitaiva_es = strValue
    End Set
  End Property

End Class
