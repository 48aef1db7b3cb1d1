''' <summary>
''' Holds a flat set of motor settings and state values as private fields, each exposed through a
''' read/write property. Every getter returns its field and every setter stores the given value
''' unchanged. No member computes, validates, converts or links one value to another, so keeping
''' related values consistent is left to the code that fills and reads the object. Examples are
''' Maximalfrequenz1 and Maximalfrequenz2, or the four Endschalterverhalten strings. There is no
''' constructor and no required call order: a new instance starts with every field at its type
''' default, and properties can be set or read in any sequence.
''' </summary>
Public Class clsMotor

    ''' <summary>
    ''' The class is a reference type, so two variables assigned from one another point at the same
    ''' instance, and a setter called through either changes what both read. String fields such as
    ''' this one start as Nothing. Calling a member such as Length on one that was never set throws
    ''' NullReferenceException.
    ''' </summary>
    Private _Steuerung As String
    Private _Positionierart As String
    ''' <summary>
    ''' Stored as Double, unlike the neighbouring Integer fields, so fractional values such as 12.5
    ''' are kept exactly as given. An unset instance reads 0.0.
    ''' </summary>
    Private _Schritte As Double
    ''' <summary>
    ''' Integer fields start at 0 and hold -2147483648 through 2147483647. Converting a larger Long
    ''' into one of them raises OverflowException at the assignment, not inside this class.
    ''' </summary>
    Private _Startfrequenz As Integer
    Private _Maximalfrequenz1 As Integer
    Private _Maximalfrequenz2 As Integer
    Private _Rampe As Integer
    Private _Richtung As String
    ''' <summary>
    ''' Boolean fields start as False, so an unset instance reports False for every flag here.
    ''' </summary>
    Private _Richtungsumkehr As Boolean
    Private _Schrittmodus As String
    Private _Phasenstrom As Integer
    Private _Stromabsenkung As Integer
    Private _Betriebsmodus As String
    Private _EinheitSchritte As String
    Private _Vorschubkonstante As Double
    Private _Untersetzung As Double
    Private _Getriebe As Boolean
    Private _EinheitGeschwindigkeit As String
    Private _EinheitPosition As String
    ''' <summary>
    ''' Because this is a Double, a value reached by repeated addition may differ from the expected
    ''' number in the last digits. Comparing it with = can fail where a small tolerance would match.
    ''' </summary>
    Private _IstPosition As Double
    Private _Endschaltertyp As String
    Private _EndschalterverhaltenExt As String
    Private _EndschalterverhaltenInt As String
    Private _EndschalterverhaltenBetrExt As String
    Private _EndschalterverhaltenBetrInt As String
    Private _ReferenzfahrtExt As Boolean
    Private _ReferenzfahrtInt As Boolean
    Private _Umkehrspiel As Integer
    Private _Schrittwinkel As Double
    Private _Satzdurchgänge As Integer
    Private _Satzpause As Double
    Private _Synchronbetrieb As Boolean
    Private _Stromgrenze As Integer
    Private _Polpaarzahl As Integer
    Private _Encoderstrichzahl As Integer
    Private _Istwertglättung As Integer
    ''' <summary>
    ''' These six Integer fields sit side by side but have no shared logic. Each starts at 0 and is
    ''' stored without any range limit.
    ''' </summary>
    Private _I_P As Integer
    Private _I_I As Integer
    Private _D_P As Integer
    Private _D_I As Integer
    Private _P_P As Integer
    Private _P_V As Integer
    Private _Ueberlastgrenze As Integer
    Private _Ueberlastdauer As Integer

    ''' <summary>
    ''' Every property in this class follows this same pattern. The setter accepts Nothing for
    ''' strings, any Integer including negatives, and any Double including NaN, and it raises no
    ''' event when a value changes.
    ''' </summary>
    Public Property Steuerung() As String
        Get
            Return _Steuerung
        End Get
        Set(ByVal value As String)
            _Steuerung = value
        End Set
    End Property
    Public Property Positionierart() As String
        Get
            Return _Positionierart
        End Get
        Set(ByVal value As String)
            _Positionierart = value
        End Set
    End Property
    Public Property Richtung() As String
        Get
            Return _Richtung
        End Get
        Set(ByVal value As String)
            _Richtung = value
        End Set
    End Property
    Public Property Schrittmodus() As String
        Get
            Return _Schrittmodus
        End Get
        Set(ByVal value As String)
            _Schrittmodus = value
        End Set
    End Property
    Public Property Betriebsmodus() As String
        Get
            Return _Betriebsmodus
        End Get
        Set(ByVal value As String)
            _Betriebsmodus = value
        End Set
    End Property
    Public Property EinheitSchritte() As String
        Get
            Return _EinheitSchritte
        End Get
        Set(ByVal value As String)
            _EinheitSchritte = value
        End Set
    End Property
    Public Property EinheitGeschwindigkeit() As String
        Get
            Return _EinheitGeschwindigkeit
        End Get
        Set(ByVal value As String)
            _EinheitGeschwindigkeit = value
        End Set
    End Property
    Public Property EinheitPosition() As String
        Get
            Return _EinheitPosition
        End Get
        Set(ByVal value As String)
            _EinheitPosition = value
        End Set
    End Property
    Public Property Endschaltertyp() As String
        Get
            Return _Endschaltertyp
        End Get
        Set(ByVal value As String)
            _Endschaltertyp = value
        End Set
    End Property
    Public Property EndschalterverhaltenExt() As String
        Get
            Return _EndschalterverhaltenExt
        End Get
        Set(ByVal value As String)
            _EndschalterverhaltenExt = value
        End Set
    End Property
    Public Property EndschalterverhaltenInt() As String
        Get
            Return _EndschalterverhaltenInt
        End Get
        Set(ByVal value As String)
            _EndschalterverhaltenInt = value
        End Set
    End Property
    Public Property EndschalterverhaltenBetrExt() As String
        Get
            Return _EndschalterverhaltenBetrExt
        End Get
        Set(ByVal value As String)
            _EndschalterverhaltenBetrExt = value
        End Set
    End Property
    Public Property EndschalterverhaltenBetrInt() As String
        Get
            Return _EndschalterverhaltenBetrInt
        End Get
        Set(ByVal value As String)
            _EndschalterverhaltenBetrInt = value
        End Set
    End Property
    ''' <summary>
    ''' Under Option Strict Off, assigning a Double to an Integer property like this one converts
    ''' with round-half-to-even, so 2.5 stores 2 and 3.5 stores 4. Under Option Strict On the same
    ''' assignment does not compile without an explicit conversion.
    ''' </summary>
    Public Property Phasenstrom() As Integer
        Get
            Return _Phasenstrom
        End Get
        Set(ByVal value As Integer)
            _Phasenstrom = value
        End Set
    End Property
    Public Property Stromabsenkung() As Integer
        Get
            Return _Stromabsenkung
        End Get
        Set(ByVal value As Integer)
            _Stromabsenkung = value
        End Set
    End Property
    Public Property Umkehrspiel() As Integer
        Get
            Return _Umkehrspiel
        End Get
        Set(ByVal value As Integer)
            _Umkehrspiel = value
        End Set
    End Property
    ''' <summary>
    ''' Boolean properties take only True or False, so unlike the String and numeric ones they
    ''' cannot hold an unset or out-of-range value.
    ''' </summary>
    Public Property Richtungsumkehr() As Boolean
        Get
            Return _Richtungsumkehr
        End Get
        Set(ByVal value As Boolean)
            _Richtungsumkehr = value
        End Set
    End Property
    Public Property ReferenzfahrtExt() As Boolean
        Get
            Return _ReferenzfahrtExt
        End Get
        Set(ByVal value As Boolean)
            _ReferenzfahrtExt = value
        End Set
    End Property
    Public Property ReferenzfahrtInt() As Boolean
        Get
            Return _ReferenzfahrtInt
        End Get
        Set(ByVal value As Boolean)
            _ReferenzfahrtInt = value
        End Set
    End Property
    Public Property Getriebe() As Boolean
        Get
            Return _Getriebe
        End Get
        Set(ByVal value As Boolean)
            _Getriebe = value
        End Set
    End Property
    ''' <summary>
    ''' Double division does not throw on zero, so assigning 1.0 / 0 here stores PositiveInfinity
    ''' rather than failing. Readers must be prepared for infinities and NaN.
    ''' </summary>
    Public Property Schritte() As Double
        Get
            Return _Schritte
        End Get
        Set(ByVal value As Double)
            _Schritte = value
        End Set
    End Property
    ''' <summary>
    ''' The value can be overwritten from outside at any time. A reader sees only the most recent
    ''' assignment, with no history and no change notification.
    ''' </summary>
    Public Property IstPosition() As Double
        Get
            Return _IstPosition
        End Get
        Set(ByVal value As Double)
            _IstPosition = value
        End Set
    End Property
    Public Property Vorschubkonstante() As Double
        Get
            Return _Vorschubkonstante
        End Get
        Set(ByVal value As Double)
            _Vorschubkonstante = value
        End Set
    End Property
    ''' <summary>
    ''' An unset instance holds 0.0 here, so dividing by this value before it is assigned yields
    ''' Infinity or NaN instead of an exception.
    ''' </summary>
    Public Property Untersetzung() As Double
        Get
            Return _Untersetzung
        End Get
        Set(ByVal value As Double)
            _Untersetzung = value
        End Set
    End Property
    Public Property Startfrequenz() As Integer
        Get
            Return _Startfrequenz
        End Get
        Set(ByVal value As Integer)
            _Startfrequenz = value
        End Set
    End Property
    ''' <summary>
    ''' Maximalfrequenz1 and Maximalfrequenz2 are independent fields. Setting one leaves the other
    ''' untouched, and nothing checks their relation to each other or to Startfrequenz.
    ''' </summary>
    Public Property Maximalfrequenz1() As Integer
        Get
            Return _Maximalfrequenz1
        End Get
        Set(ByVal value As Integer)
            _Maximalfrequenz1 = value
        End Set
    End Property
    Public Property Maximalfrequenz2() As Integer
        Get
            Return _Maximalfrequenz2
        End Get
        Set(ByVal value As Integer)
            _Maximalfrequenz2 = value
        End Set
    End Property
    Public Property Schrittwinkel() As Double
        Get
            Return _Schrittwinkel
        End Get
        Set(ByVal value As Double)
            _Schrittwinkel = value
        End Set
    End Property
    Public Property Satzpause() As Double
        Get
            Return _Satzpause
        End Get
        Set(ByVal value As Double)
            _Satzpause = value
        End Set
    End Property
    Public Property Rampe() As Integer
        Get
            Return _Rampe
        End Get
        Set(ByVal value As Integer)
            _Rampe = value
        End Set
    End Property
    ''' <summary>
    ''' The identifier contains an umlaut, which Visual Basic allows. Any code that finds this
    ''' property by name as a string, through reflection or data binding, must spell it with ä.
    ''' </summary>
    Public Property Satzdurchgänge() As Integer
        Get
            Return _Satzdurchgänge
        End Get
        Set(ByVal value As Integer)
            _Satzdurchgänge = value
        End Set
    End Property
    ''' <summary>
    ''' Stored independently of every other field; setting it to True changes no other value in the
    ''' instance.
    ''' </summary>
    Public Property Synchronbetrieb() As Boolean
        Get
            Return _Synchronbetrieb
        End Get
        Set(ByVal value As Boolean)
            _Synchronbetrieb = value
        End Set
    End Property
    Public Property Stromgrenze() As Integer
        Get
            Return _Stromgrenze
        End Get
        Set(ByVal value As Integer)
            _Stromgrenze = value
        End Set
    End Property
    Public Property Polpaarzahl() As Integer
        Get
            Return _Polpaarzahl
        End Get
        Set(ByVal value As Integer)
            _Polpaarzahl = value
        End Set
    End Property
    Public Property Encoderstrichzahl() As Integer
        Get
            Return _Encoderstrichzahl
        End Get
        Set(ByVal value As Integer)
            _Encoderstrichzahl = value
        End Set
    End Property
    ''' <summary>
    ''' Like Satzdurchgänge, this identifier contains an umlaut, so lookups by name must match that
    ''' spelling exactly.
    ''' </summary>
    Public Property Istwertglättung() As Integer
        Get
            Return _Istwertglättung
        End Get
        Set(ByVal value As Integer)
            _Istwertglättung = value
        End Set
    End Property
    ''' <summary>
    ''' The properties I_P through P_V read and write their like-named backing fields one to one.
    ''' None of them scales or limits the stored number.
    ''' </summary>
    Public Property I_P() As Integer
        Get
            Return _I_P
        End Get
        Set(ByVal value As Integer)
            _I_P = value
        End Set
    End Property
    Public Property I_I() As Integer
        Get
            Return _I_I
        End Get
        Set(ByVal value As Integer)
            _I_I = value
        End Set
    End Property
    Public Property D_P() As Integer
        Get
            Return _D_P
        End Get
        Set(ByVal value As Integer)
            _D_P = value
        End Set
    End Property
    Public Property D_I() As Integer
        Get
            Return _D_I
        End Get
        Set(ByVal value As Integer)
            _D_I = value
        End Set
    End Property
    Public Property P_P() As Integer
        Get
            Return _P_P
        End Get
        Set(ByVal value As Integer)
            _P_P = value
        End Set
    End Property
    Public Property P_V() As Integer
        Get
            Return _P_V
        End Get
        Set(ByVal value As Integer)
            _P_V = value
        End Set
    End Property
    ''' <summary>
    ''' Ueberlastgrenze and Ueberlastdauer are stored separately, and a negative or zero value is
    ''' kept as given.
    ''' </summary>
    Public Property Ueberlastgrenze() As Integer
        Get
            Return _Ueberlastgrenze
        End Get
        Set(ByVal value As Integer)
            _Ueberlastgrenze = value
        End Set
    End Property
    ''' <summary>
    ''' Last property of the class; like the others it simply returns or replaces its field, and a
    ''' new instance reads 0 here.
    ''' </summary>
    Public Property Ueberlastdauer() As Integer
        Get
            Return _Ueberlastdauer
        End Get
        Set(ByVal value As Integer)
            _Ueberlastdauer = value
        End Set
    End Property
End Class
