Option Strict On
Option Explicit On
''' <summary>
''' Exposed to COM in the same way as honorarzeile, so the three GUID constants below fix its
''' identity for existing clients.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True), _
 Microsoft.VisualBasic.ComClass(leistungsphase.ClassId, leistungsphase.InterfaceId, leistungsphase.EventsId)> _
Public Class leistungsphase

#Region "COM GUIDs"
    ' Diese GUIDs stellen die COM-Identität der Klasse 
    ' und ihrer COM-Schnittstellen bereit. Wenn Sie diese GUIDs ändern, 
    ' verlieren alle vorherigen Versionen ihre Identität und die Clients können 
    ' nicht mehr Kontakt aufnehmen. Wenn Sie sie ändern müssen, erzeugen Sie neue GUIDs. 
    Public Const ClassId As String = "383a5eec-b654-4897-827d-632a75e3ad02"
    Public Const InterfaceId As String = "85d15949-9fde-4f04-a07d-e2d36ef8bbab"
    Public Const EventsId As String = "371abe14-4eb4-418a-8559-ea293b7f5d11"
#End Region

    ''' <summary>
    ''' mBewertungMax serves only as a warning threshold in the Bewertung setter; no code here stops
    ''' mBewertung from exceeding it.
    ''' </summary>
    Private mBezeichnung As String
    Private mBewertung As Double
    Private mBewertungMax As Double
    Private mIndex As Int16

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The parameters come in the order label, maximum, value, which differs from the field order.
    ''' The constructor writes the fields directly, so it skips the maximum check and does not set
    ''' DataChanged.
    ''' </summary>
    Public Sub New(ByVal kBezeichnung As String, ByVal kBewertungMax As Double, ByVal kBewertung As Double)
        MyBase.New()
        mBezeichnung = kBezeichnung
        mBewertung = kBewertung
        mBewertungMax = kBewertungMax
    End Sub

    Public Property Bezeichnung() As String
        Get
            Return mBezeichnung
        End Get
        Set(ByVal Wert As String)
            mBezeichnung = Wert
        End Set
    End Property

    Public Property Bewertung() As Double
        Get
            Return mBewertung
        End Get
        Set(ByVal Wert As Double)
            ' A value above BewertungMax is only questioned when ShowMessages is True. For
            ' example, with a maximum of 3 and Wert 5, OK stores 5 and Cancel keeps the old value;
            ' with ShowMessages False, 5 is stored without a prompt.
            Dim sMsg As String = "Ihre Angabe ist größer als nach HOAI vorgesehen!"
            If Wert > BewertungMax And ShowMessages = True Then
                Select Case MsgBox(sMsg, vbOKCancel Or vbExclamation, "HOAI-Honorarrechner")
                    Case vbOK
                        mBewertung = Wert
                    ' Cancel, and any other dialog result, leaves mBewertung as it was.
                    Case vbCancel

                    Case Else

                End Select
            Else
                mBewertung = Wert
            End If
            ' DataChanged is set even when the user cancelled and the value stayed the same. This
            ' class never clears it, so callers must reset it themselves.
            DataChanged = True
        End Set
    End Property

    Public Property BewertungMax() As Double
        Get
            Return mBewertungMax
        End Get
        Set(ByVal Wert As Double)
            mBewertungMax = Wert
        End Set
    End Property

    ''' <summary>
    ''' ShowMessages defaults to False, so the warning dialog appears only after a caller turns it
    ''' on.
    ''' </summary>
    Private mShowMessages As Boolean
    Public Property ShowMessages() As Boolean
        Get
            Return mShowMessages
        End Get
        Set(ByVal value As Boolean)
            mShowMessages = value
        End Set
    End Property

    Private mDataChanged As Boolean
    Public Property DataChanged() As Boolean
        Get
            Return mDataChanged
        End Get
        Set(ByVal value As Boolean)
            mDataChanged = value
        End Set
    End Property


End Class
