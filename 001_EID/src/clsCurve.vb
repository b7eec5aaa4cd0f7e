''' <summary>
''' Holds a growable series of x/y values in two parallel arrays indexed by position. Npts is the
''' highest index in use and MaxPoints is the array upper bound. Writing past either limit grows
''' both arrays in steps of POINTINCREMENT while keeping existing values. Reading past Npts returns
''' 0.
''' </summary>
Public Class clsCurve
    Public Structure Point
        Dim x As Double
        Dim Y As Double
    End Structure

    Public Structure Vector
        Dim x As Double
        Dim Y As Double
    End Structure

    ''' <summary>
    ''' Index i of pX and of pY together hold one point, so both arrays are always resized together.
    ''' </summary>
    Private pX() As Double
    Private pY() As Double
    Private pNpts As Long
    Private pMaxPnts As Long

    Private dVal As Double

    Private Const POINTINCREMENT As Integer = 10

#Region "Properties"
    ''' <summary>
    ''' ReDim Preserve keeps existing entries; the upper bound equals Value, so indices 0 through
    ''' Value are usable.
    ''' </summary>
    Public WriteOnly Property MaxPoints() As Long
        Set(ByVal Value As Long)
            'redim x and y
            pMaxPnts = Value
            ReDim Preserve pX(Value)
            ReDim Preserve pY(Value)
        End Set
    End Property

    Public Property Npts() As Long
        Get
            Npts = pNpts
        End Get
        Set(ByVal Value As Long)
            'adjust array sizes if necessary
            If Value > pMaxPnts Then MaxPoints = Value + POINTINCREMENT
            pNpts = Value
        End Set
    End Property

    ''' <summary>
    ''' Being the default property, curve(i) reads or writes X; an index from 0 through Npts is a
    ''' stored point.
    ''' </summary>
    Default Public Property X(ByVal i As Long) As Double
        Get
            If i > pNpts Then Return 0
            Return pX(i)
        End Get
        Set(ByVal Value As Double)
            ' With the initial bound of 10, setting X(25) first raises MaxPoints to 20. Npts = 25
            ' then exceeds 20 and raises it to 35 before storing.
            If i > pMaxPnts Then MaxPoints = pMaxPnts + POINTINCREMENT
            If i > pNpts Then Npts = i
            pX(i) = Value
        End Set
    End Property

    Public Property Y(ByVal i As Long) As Double
        Get
            If i > pNpts Then Return 0
            Return pY(i)
        End Get
        Set(ByVal Value As Double)
            If i > pMaxPnts Then MaxPoints = pMaxPnts + POINTINCREMENT
            If i > pNpts Then Npts = i
            pY(i) = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Starts with indices 0 through 10 allocated and Npts at 0.
    ''' </summary>
    Public Sub New()
        'constructor
        MaxPoints = POINTINCREMENT
        Npts = 0
    End Sub

End Class
