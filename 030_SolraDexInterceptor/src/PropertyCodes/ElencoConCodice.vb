Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace PropertyCodes

    ''' <summary>
    ''' Elemento identificato da un Codice univoco all'interno dell'elenco che lo contiene.
    ''' </summary>
    Public MustInherit Class ElementoConCodice

        Private _codice As String
        Private _elenco As IList

        Public Property Codice() As String
            Get
                Return _codice
            End Get
            Set(ByVal value As String)
                VerificaChiave(_elenco, Me, value)
                _codice = value
            End Set
        End Property

        ''' <summary>Elenco che contiene l'elemento (Nothing se non inserito).</summary>
        <XmlIgnore(), Browsable(False)> _
        Public ReadOnly Property Collection() As IList
            Get
                Return _elenco
            End Get
        End Property

        Friend Sub ImpostaElenco(ByVal elenco As IList)
            _elenco = elenco
        End Sub

        ''' <summary>Rifiuta un codice già usato da un altro elemento dello stesso elenco.</summary>
        Friend Shared Sub VerificaChiave(ByVal elenco As IList, ByVal elemento As ElementoConCodice, ByVal codice As String)
            If elenco Is Nothing OrElse String.IsNullOrEmpty(codice) Then Return
            For Each altro As ElementoConCodice In elenco
                If altro IsNot elemento AndAlso altro.Codice = codice Then
                    Throw New ArgumentException("Chiave esistente: " & codice)
                End If
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Elenco di elementi con Codice univoco, accessibile per posizione o per codice.
    ''' </summary>
    Public Class ElencoConCodice(Of T As ElementoConCodice)
        Inherits BindingList(Of T)

        Default Public Overloads ReadOnly Property Item(ByVal codice As String) As T
            Get
                For Each elemento As T In Me
                    If elemento.Codice = codice Then Return elemento
                Next
                Return Nothing
            End Get
        End Property

        Public Overloads Function Contains(ByVal codice As String) As Boolean
            Return Item(codice) IsNot Nothing
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            ElementoConCodice.VerificaChiave(Me, item, item.Codice)
            MyBase.InsertItem(index, item)
            item.ImpostaElenco(Me)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            ElementoConCodice.VerificaChiave(Me, Me.Items(index), item.Codice)
            Me.Items(index).ImpostaElenco(Nothing)
            MyBase.SetItem(index, item)
            item.ImpostaElenco(Me)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me.Items(index).ImpostaElenco(Nothing)
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each elemento As T In Me.Items
                elemento.ImpostaElenco(Nothing)
            Next
            MyBase.ClearItems()
        End Sub

    End Class

End Namespace
