''' <summary>
''' Read-only description of one drawing part, with every value fixed at construction.
''' </summary>
Public Class AssemblyPart
    Private _BlockName As String
    Private _PartNumber As String
    Private _PartRule As String
    Private _PartDesc As String
    Private _PartID As Integer
    Private _AssemblyName As String
    Private _InsertionString As String
    'Parts List Properties
    Private _BalloonNumber As String
    Private _PartWeight As Single
    Private _PartQty As Single
    ''' <summary>
    ''' The parameterless constructor leaves every String field Nothing and every numeric field 0,
    ''' so PartID reads 0 and PartWeight and PartQty read "0".
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Drawing constructor: BalloonNumber stays Nothing, and PartWeight and PartQty stay 0.
    ''' </summary>
    Public Sub New(ByVal BlockName As String, ByVal PartNumber As String, ByVal PartRule As String, ByVal PartDesc As String, ByVal PartID As Integer, ByVal AssemblyName As String, ByVal InsertionString As String)
        _BlockName = BlockName
        _PartNumber = PartNumber
        _PartRule = PartRule
        _PartDesc = PartDesc
        _PartID = PartID
        _AssemblyName = AssemblyName
        _InsertionString = InsertionString
    End Sub
    ''' <summary>
    ''' Parts-list constructor: InsertionString stays Nothing.
    ''' </summary>
    Public Sub New(ByVal BlockName As String, ByVal PartNumber As String, ByVal PartRule As String, ByVal PartDesc As String, ByVal PartID As Integer, ByVal AssemblyName As String, ByVal BalloonNumber As String, ByVal PartWeight As Single, ByVal PartQty As Single)
        ' The first six assignments fill the same fields in the same way as the drawing
        ' constructor, so the shared properties behave identically whichever constructor built the
        ' object.
        _BlockName = BlockName
        _PartNumber = PartNumber
        _PartRule = PartRule
        _PartDesc = PartDesc
        _PartID = PartID
        _AssemblyName = AssemblyName
        _BalloonNumber = BalloonNumber
        _PartWeight = PartWeight
        _PartQty = PartQty
    End Sub
    Public ReadOnly Property BlockName() As String
        Get
            Return _BlockName
        End Get
    End Property
    Public ReadOnly Property PartNumber() As String
        Get
            Return _PartNumber
        End Get
    End Property
    Public ReadOnly Property PartRule() As String
        Get
            Return _PartRule
        End Get
    End Property
    Public ReadOnly Property PartDesc() As String
        Get
            Return _PartDesc
        End Get
    End Property
    ''' <summary>
    ''' PartID is a plain Integer copied from the constructor argument; no range or uniqueness is
    ''' checked here.
    ''' </summary>
    Public ReadOnly Property PartID() As Integer
        Get
            Return _PartID
        End Get
    End Property
    Public ReadOnly Property AssemblyName() As String
        Get
            Return _AssemblyName
        End Get
    End Property
    Public ReadOnly Property InsertionString() As String
        Get
            Return _InsertionString
        End Get
    End Property
    Public ReadOnly Property BalloonNumber() As String
        Get
            Return _BalloonNumber
        End Get
    End Property
    ''' <summary>
    ''' Stored as Single but returned as a String through implicit conversion, which follows the
    ''' current culture, so 2.5 may read "2,5".
    ''' </summary>
    Public ReadOnly Property PartWeight() As String
        Get
            ' Returning a Single where a String is declared is a narrowing conversion, so this
            ' compiles only with Option Strict Off.
            Return _PartWeight
        End Get
    End Property
    Public ReadOnly Property PartQty() As String
        Get
            ' This uses the same implicit Single-to-String conversion as PartWeight: a quantity of
            ' 3 returns "3", and an object from the drawing constructor returns "0" rather than
            ' Nothing or an empty string.
            Return _PartQty
        End Get
    End Property
End Class
