Option Strict On
Option Explicit On
''' <summary>
''' ComClass builds the COM interface from the public members and binds it to the three GUID
''' constants below. COM clients can only create the object through the parameterless constructor,
''' so that constructor must stay public.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True), _
 Microsoft.VisualBasic.ComClass(honorarzeile.ClassId, honorarzeile.InterfaceId, honorarzeile.EventsId)> _
Public Class honorarzeile
#Region "COM GUIDs"
    ' Diese GUIDs stellen die COM-Identität der Klasse 
    ' und ihrer COM-Schnittstellen bereit. Wenn Sie diese GUIDs ändern, 
    ' verlieren alle vorherigen Versionen ihre Identität und die Clients können 
    ' nicht mehr Kontakt aufnehmen. Wenn Sie sie ändern müssen, erzeugen Sie neue GUIDs. 
    Public Const ClassId As String = "a2127ee3-657a-485a-a89b-f32350cffaec"
    Public Const InterfaceId As String = "c59023a8-17e1-445f-a897-a8b151f0454f"
    Public Const EventsId As String = "5b959455-3c8b-4324-8bb6-79f14607f94d"
#End Region

    ''' <summary>
    ''' Seven separate numeric columns of one row. No member links them to each other, and every
    ''' column starts at 0 until it is assigned.
    ''' </summary>
    Private mSpalte0 As Double
    Private mSpalte1 As Double
    Private mSpalte2 As Double
    Private mSpalte3 As Double
    Private mSpalte4 As Double
    Private mSpalte5 As Double
    Private mSpalte6 As Double


    Private mIndex As Int16

    ''' <summary>
    ''' COM creation comes through here, so all seven columns stay 0 until the caller sets them
    ''' through the properties.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Only the first three columns are required; the other four default to 0. For example, New(1,
    ''' 2, 3) gives a row whose Spalte3 to Spalte6 are all 0.
    ''' </summary>
    Public Sub New(ByVal kSpalte0 As Double _
             , ByVal kSpalte1 As Double _
             , ByVal kSpalte2 As Double _
             , Optional ByVal kSpalte3 As Double = 0 _
             , Optional ByVal kSpalte4 As Double = 0 _
             , Optional ByVal kSpalte5 As Double = 0 _
             , Optional ByVal kSpalte6 As Double = 0)
        MyBase.New()
        ' Values are assigned through the properties rather than the fields. The setters store the
        ' value unchanged, so the result is the same as writing the fields directly.
        Spalte0 = kSpalte0
        Spalte1 = kSpalte1
        Spalte2 = kSpalte2
        Spalte3 = kSpalte3
        Spalte4 = kSpalte4
        Spalte5 = kSpalte5
        Spalte6 = kSpalte6
    End Sub

    ''' <summary>
    ''' None of the column properties validate their input, so negative, NaN or infinite values are
    ''' stored exactly as given.
    ''' </summary>
    Public Property Spalte0() As Double
        Get
            Return mSpalte0
        End Get
        Set(ByVal Wert As Double)
            mSpalte0 = Wert
        End Set
    End Property

    Public Property Spalte1() As Double
        Get
            Return mSpalte1
        End Get
        Set(ByVal Wert As Double)
            mSpalte1 = Wert
        End Set
    End Property

    Public Property Spalte2() As Double
        Get
            Return mSpalte2
        End Get
        Set(ByVal Wert As Double)
            mSpalte2 = Wert
        End Set
    End Property

    Public Property Spalte3() As Double
        Get
            Return mSpalte3
        End Get
        Set(ByVal Wert As Double)
            mSpalte3 = Wert
        End Set
    End Property
    Public Property Spalte4() As Double
        Get
            Return mSpalte4
        End Get
        Set(ByVal Wert As Double)
            mSpalte4 = Wert
        End Set
    End Property
    Public Property Spalte5() As Double
        Get
            Return mSpalte5
        End Get
        Set(ByVal Wert As Double)
            mSpalte5 = Wert
        End Set
    End Property
    ''' <summary>
    ''' Adding another column needs a field, a property and a constructor parameter. Because
    ''' ComClass generates the COM interface from the public members, it also changes the interface
    ''' that COM clients see.
    ''' </summary>
    Public Property Spalte6() As Double
        Get
            Return mSpalte6
        End Get
        Set(ByVal Wert As Double)
            mSpalte6 = Wert
        End Set
    End Property


End Class
