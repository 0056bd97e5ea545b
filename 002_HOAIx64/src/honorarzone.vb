Option Strict On
Option Explicit On 
<System.Runtime.InteropServices.ComVisible(True), _
 Microsoft.VisualBasic.ComClass(honorarzone.ClassId, honorarzone.InterfaceId, honorarzone.EventsId)> _
Public Class honorarzone

#Region "COM GUIDs"
    ' Diese GUIDs stellen die COM-Identität der Klasse 
    ' und ihrer COM-Schnittstellen bereit. Wenn Sie diese GUIDs ändern, 
    ' verlieren alle vorherigen Versionen ihre Identität und die Clients können 
    ' nicht mehr Kontakt aufnehmen. Wenn Sie sie ändern müssen, erzeugen Sie neue GUIDs. 
    Public Const ClassId As String = "0493904e-f85a-4053-9f62-9f26a08d63cc"
    Public Const InterfaceId As String = "d6c2f8df-763a-481e-9aa5-9bdbc9fd8917"
    Public Const EventsId As String = "e10a44c5-11f7-48ad-8ed6-91016dcd38b3"
#End Region

    Private mZone As String

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal kZone As String)
        MyBase.New()
        Zone = kZone
    End Sub

    Public Property Zone() As String
        Get
            Return mZone
        End Get
        Set(ByVal Wert As String)
            mZone = Wert
        End Set
    End Property
End Class
