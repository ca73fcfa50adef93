Namespace BusinessLogicLayer

    ''' <summary>
    ''' Read-only ship-to address. Quote looks it up by ShipToID to fill the SHIP TO box of the
    ''' preview page.
    ''' </summary>
    Public Class ShipTo

#Region " Class Variables "

        Private _LastError As String
        ''' <summary>
        ''' These fields are written only by the constructor, and every property below is ReadOnly,
        ''' so a ShipTo keeps the values it was built with for its whole lifetime.
        ''' </summary>
        Private _ShipToID As Integer
        Private _CustomerID As Integer
        Private _ShipName As String
        Private _ShipContactName As String
        Private _ShipCountry As String
        Private _ShipAddress As String
        Private _ShipCity As String
        Private _ShipState As String
        Private _ShipZipCode As String
        Private _ShipPhone As String
        Private _ShipFax As String

#End Region

        ''' <summary>
        ''' Takes all eleven values by position and stores them unchanged, with no trimming or null
        ''' checks, so a string passed as Nothing comes back as Nothing from its property. Many
        ''' neighbouring parameters share the String type, so swapping two arguments still compiles
        ''' and silently misplaces address parts.
        ''' </summary>
        Sub New(ByVal ShipToID As Integer, ByVal CustomerID As Integer,
                ByVal ShipName As String, ByVal ShipContactName As String,
                ByVal ShipCountry As String,
                ByVal ShipAddress As String, ByVal ShipCity As String,
                ByVal ShipState As String, ByVal ShipZipCode As String,
                ByVal ShipPhone As String, ByVal ShipFax As String)

            _ShipToID = ShipToID
            _CustomerID = CustomerID
            _ShipName = ShipName
            _ShipContactName = ShipContactName
            _ShipCountry = ShipCountry
            _ShipAddress = ShipAddress
            _ShipCity = ShipCity
            _ShipState = ShipState
            _ShipZipCode = ShipZipCode
            _ShipPhone = ShipPhone
            _ShipFax = ShipFax

        End Sub

#Region " Manipulation Properties (Public) "

        ''' <summary>
        ''' Key that Quote matches against when it looks up the ship-to record.
        ''' </summary>
        Public ReadOnly Property ShipToID() As Integer
            Get
                Return _ShipToID
            End Get
        End Property

        ''' <summary>
        ''' Stored as given; nothing here checks that it agrees with ShipToID.
        ''' </summary>
        Public ReadOnly Property CustomerID() As Integer
            Get
                Return _CustomerID
            End Get
        End Property

        Public ReadOnly Property ShipName() As String
            Get
                Return _ShipName
            End Get
        End Property

        ''' <summary>
        ''' With no access modifier a property in a class is Public, so this one and ShipCountry are
        ''' exposed like the rest.
        ''' </summary>
        ReadOnly Property ShipContactName() As String
            Get
                Return _ShipContactName
            End Get
        End Property

        ReadOnly Property ShipCountry() As String
            Get
                Return _ShipCountry
            End Get
        End Property

        Public ReadOnly Property ShipAddress() As String
            Get
                Return _ShipAddress
            End Get
        End Property

        Public ReadOnly Property ShipCity() As String
            Get
                Return _ShipCity
            End Get
        End Property

        Public ReadOnly Property ShipState() As String
            Get
                Return _ShipState
            End Get
        End Property

        Public ReadOnly Property ShipZipCode() As String
            Get
                Return _ShipZipCode
            End Get
        End Property

        Public ReadOnly Property ShipPhone() As String
            Get
                Return _ShipPhone
            End Get
        End Property

        Public ReadOnly Property ShipFax() As String
            Get
                Return _ShipFax
            End Get
        End Property

#End Region

    End Class

#Region " Collections "

    ''' <summary>
    ''' Typed list of ship-to records. Add accepts only ShipTo, and the indexer casts each entry
    ''' back. Quote reads only the first entry of a lookup.
    ''' </summary>
    Public Class ShipToCollection
        Inherits CollectionBase

        ''' <summary>
        ''' Reads and writes go through CollectionBase's List wrapper, so an index outside 0 to
        ''' Count - 1 throws ArgumentOutOfRangeException, and assigning Nothing is rejected by the
        ''' base class's default validation.
        ''' </summary>
        Default Public Property Item(ByVal index As Integer) As ShipTo
            Get
                ' Values enter the list only through the ShipTo-typed Add and Set shown here, so
                ' the cast matches what was stored.
                Return CType(list(index), ShipTo)
            End Get
            Set(ByVal Value As ShipTo)
                list(index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the zero-based position of the new entry, for example 0 for the first record and
        ''' 1 for the second; passing Nothing throws ArgumentNullException from CollectionBase's
        ''' default validation.
        ''' </summary>
        Public Function Add(ByVal value As ShipTo) As Integer
            Return (List.Add(value))
        End Function

    End Class

#End Region

End Namespace
