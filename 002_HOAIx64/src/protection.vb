Option Explicit On 
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text
''' <summary>
''' Decides whether the program may run. It either counts a 30-day trial from the first-run date
''' stored in the current user's registry or accepts an activation key that passes
''' RegistrationValid.
''' </summary>
Public Class protection

    ''' <summary>
    ''' Declared Auto, so the character set follows the platform. The API writes up to Bufflen
    ''' characters of the long path into LongPath and returns the path length.
    ''' </summary>
    Public Declare Auto Function GetLongPathName Lib "kernel32.dll" (ByRef ShortPath As String, _
                                                                     ByVal LongPath As StringBuilder, _
                                                                     ByVal Bufflen As Integer) As Integer

    ''' <summary>
    ''' The checks run in a fixed order: blocked key, registered key, system clock earlier than the
    ''' last run, then trial age. Along the way the property sets FirstRun and LastRun and may clear
    ''' the in-memory key, so reading it changes state.
    ''' </summary>
    Public ReadOnly Property PassRegistration() As Boolean
        Get
            Dim status As Boolean = False
            Const sAppGuid = "Identities\{c8c794c9-093a-40e5-863c-1c56c5c00e83}"
            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sAppGuid, True)
            ' If a registry value is missing, CType turns Nothing into Date's default value,
            ' 1/1/0001.
            Me.FirstRun = CType(key.GetValue("app_frdat"), Date)
            Me.LastRun = CType(key.GetValue("app_lrdat"), Date)
            If Me.IsBlockedUp(Me.ActivationKey) = True Then
                Dim msg As String = "Der Registrierungscode " & Me.RegCodePart1 & "-" & Me.RegCodePart2 & "-" & Me.RegCodePart3 & "-" & Me.RegCodePart4 & " ist nicht mehr gültig. Bitte wenden Sie sich an MelraRo"
                MsgBox(msg, MsgBoxStyle.Critical, "Lizenzüberprüfung")
                status = False
                ' Clearing the key makes IsRegistered False for the rest of this object's life,
                ' until ActivationKey is assigned again.
                mActivationKey = ""
            ElseIf Me.IsRegistered = True Then
                If Me.RegistrationValid = True Then
                    status = True
                Else
                    Dim msg As String = "Der Registrierungscode " & Me.RegCodePart1 & "-" & Me.RegCodePart2 & "-" & Me.RegCodePart3 & "-" & Me.RegCodePart4 & " ist fehlerhaft"
                    MsgBox(msg, MsgBoxStyle.Critical, "Lizenzüberprüfung")
                    status = False
                    mActivationKey = ""
                End If
            ElseIf Today < Me.LastRun Then
                MsgBox("Ungültiges Systemdatum ?!", MsgBoxStyle.Exclamation, "Lizenzüberprüfung")
                status = False
            Else
                ' Day 0 to day 30 after the first run passes, so a first run on day D still passes
                ' on D+30 and reaches the trial dialog on D+31.
                If (Today - Me.FirstRun).Days <= 30 Then
                    status = True
                ElseIf (Today - Me.FirstRun).Days > 30 Then
                    Dim frmTrialversion As New frmTrialversion
                    frmTrialversion.ShowDialog()

                    ' After the dialog, the key is read again from the local-machine registry key
                    ' that Register writes to. Here IsRegistered only tests that this string is
                    ' non-empty.
                    Dim key1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MelraRo\HOAI-HonorarXLA 3.0")
                    If key1 IsNot Nothing Then
                        ActivationKey = CType(key1.GetValue("RegKey"), String)
                        key1.Close()
                    End If
                    If Me.IsRegistered = True Then
                        status = True
                    Else
                        status = False
                    End If
                End If
            End If
            Return status

        End Get
    End Property
    Private mFirstRun As Date
    Private mLastRun As Date

    ''' <summary>
    ''' VB string comparison treats Nothing as equal to "", so a key that was never set counts as
    ''' unregistered.
    ''' </summary>
    Public ReadOnly Property IsRegistered() As Boolean
        Get
            If Me.mActivationKey <> "" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property FirstRun() As Date
        Get
            Return mFirstRun
        End Get
        Set(ByVal value As Date)
            mFirstRun = value
        End Set
    End Property

    Public Property LastRun() As Date
        Get
            Return mLastRun
        End Get
        Set(ByVal value As Date)
            mLastRun = value
        End Set
    End Property
    ''' <summary>
    ''' Thirty minus the whole days since the first run, using only the date parts. A first run 10
    ''' days ago gives 20; after the trial has expired the result is negative.
    ''' </summary>
    Public ReadOnly Property VerbleibendeZeit() As Integer
        Get
            Dim restzeit As Integer = 30 - (Today.Date - mFirstRun.Date).Days
            Return restzeit
        End Get
    End Property

    Private mActivationKey As String

    Public Property ActivationKey() As String
        Get
            Return mActivationKey
        End Get
        Set(ByVal value As String)
            mActivationKey = value
        End Set
    End Property


    Private mIsTrialPeriod As Boolean

    ''' <summary>
    ''' No As clause is given, so the property is typed Object. The getter recalculates the value
    ''' from FirstRun on every read, which overwrites anything the setter stored.
    ''' </summary>
    Public Property IsTrialPeriod()
        Get
            If (Today - Me.FirstRun).Days <= 30 Then
                mIsTrialPeriod = True
            Else
                mIsTrialPeriod = False
            End If
            Return mIsTrialPeriod
        End Get
        Set(ByVal value)
            mIsTrialPeriod = value
        End Set
    End Property

    ''' <summary>
    ''' The key is saved only when it passes RegistrationValid. Any exception while opening or
    ''' writing is reported and clears the key. If the registry key does not exist, nothing is
    ''' written and the in-memory key stays as it is.
    ''' </summary>
    Public Sub Register()
        If Me.RegistrationValid = True Then
            Try
                Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MelraRo\HOAI-HonorarXLA 3.0")
                If key IsNot Nothing Then
                    key.SetValue("RegKey", Me.ActivationKey)
                    key.Close()
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Start des Registrierungsprozesses.", MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                ActivationKey = ""
            End Try
        Else
            ActivationKey = ""
            MsgBox("Der Registrierungscode ist ungültig", MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
        End If
    End Sub

    ''' <summary>
    ''' Registration is checked before the trial state, so a registered copy never gets a trial
    ''' message. The remaining-days text comes from VerbleibendeZeit.
    ''' </summary>
    Public ReadOnly Property TrialInfo() As String
        Get
            If Me.IsRegistered = True Then
                Return "Die Software ist ordnungsgemäß registriert."
            ElseIf Me.IsTrialPeriod = False Then
                Return "Der Testzeitraum von 30 Tagen ist überschritten. Bitte registrieren Sie die Software."
            Else
                Return "Der Testzeitraum von 30 Tagen ist in " & Me.VerbleibendeZeit & " Tagen über- schritten. Bitte registrieren Sie die Software."
            End If
        End Get
    End Property
    Public ReadOnly Property TrialInfoTitel() As String
        Get
            If Me.IsRegistered = True Then
                Return "Registrierte Version"
            Else
                Return "Testversion"
            End If
        End Get
    End Property


    ''' <summary>
    ''' The key is split into four 5-character groups starting at positions 1, 6, 11 and 16, because
    ''' Mid is 1-based. A shorter key yields shorter or empty groups.
    ''' </summary>
    Public ReadOnly Property RegCodePart1() As String
        Get
            Return Mid(Me.ActivationKey, 1, 5)
        End Get
    End Property


    Public ReadOnly Property RegCodePart2() As String
        Get
            Return Mid(Me.ActivationKey, 6, 5)
        End Get
    End Property

    Public ReadOnly Property RegCodePart3() As String
        Get
            Return Mid(Me.ActivationKey, 11, 5)
        End Get
    End Property

    Public ReadOnly Property RegCodePart4() As String
        Get
            Return Mid(Me.ActivationKey, 16, 5)
        End Get
    End Property

    ''' <summary>
    ''' The first group is read as hexadecimal and must lie between 100000 and 1000000. Each of the
    ''' other three groups must equal the first five characters of Hex() applied to a value derived
    ''' from the first.
    ''' </summary>
    Public ReadOnly Property RegistrationValid() As Boolean
        Get
            ' Convert.ToInt32 with base 16 throws for a group that is not valid hexadecimal;
            ' nothing here catches that.
            Dim RegCod1 As Integer = Convert.ToInt32(Mid(Me.ActivationKey, 1, 5), 16)
            Dim RegCod2 As Integer = Int(RegCod1 * 3.856)
            ' This file does not set Option Strict, so the Double quotient is converted implicitly
            ' to Integer with banker's rounding. For example, a sum of 7 gives 3.5, which becomes
            ' 4, and a sum of 9 gives 4.5, which also becomes 4.
            Dim RegCod3 As Integer = (RegCod1 + RegCod2) / 2
            Dim RegCod4 As Integer = Int(RegCod3 * 1.27)
            Dim isValid, isValid1, isValid2, isValid3 As Boolean
            isValid1 = False
            isValid2 = False
            isValid3 = False
            isValid = False
            If RegCod1 >= 100000 And RegCod1 <= 1000000 Then
                isValid1 = True
            End If

            ' Hex() returns uppercase letters and the string comparison is binary, so key groups
            ' written in lowercase do not match.
            If Mid(Hex(RegCod2), 1, 5) = Mid(Me.ActivationKey, 6, 5) Then
                isValid2 = True
            End If

            If Mid(Hex(RegCod3), 1, 5) = Mid(Me.ActivationKey, 11, 5) Then
                isValid3 = True
            End If

            If Mid(Hex(RegCod4), 1, 5) = Mid(Me.ActivationKey, 16, 5) Then
                isValid = True
            End If

            If isValid1 = True And isValid2 = True And isValid3 = True And isValid = True Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property

    Public Function IsBlockedUp(ByVal mKey As String) As Boolean

        Dim sKey As String = mKey

        Return False

    End Function
    ' ----- Start Prüfung Admin
    Public Function UserIsAdmin() As Boolean
        ' DirectCast throws InvalidCastException if the current principal is not a
        ' WindowsPrincipal.
        Dim user As System.Security.Principal.WindowsPrincipal = DirectCast(My.User.CurrentPrincipal, System.Security.Principal.WindowsPrincipal)

        If Not user.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
            Return False
        Else
            Return True
        End If

    End Function


    'Benutzeraccountabfrag / Administrator ?
    Public Function StartProcessAsAdmin(ByVal fileName As String, _
          ByVal arguments As String) As System.Diagnostics.Process
        Try
            ' From Windows version 6 onward, the "runas" verb makes the shell ask for elevation.
            ' Any failure, including a declined elevation prompt, is reported and returns Nothing,
            ' so callers must check for Nothing.
            Dim info As New ProcessStartInfo(fileName, arguments)
            ' Starting with Vista, run as administrator if necessary
            If Environment.OSVersion.Version.Major >= 6 Then
                info.Verb = "runas"
            End If
            Return Process.Start(info)
        Catch ex As Exception
            MsgBox("Fehler StartProcessAsAdmin")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Asks the same administrator question as UserIsAdmin, but through the My.User role check
    ''' instead of the WindowsPrincipal cast.
    ''' </summary>
    Public Function IsAdmin() As Boolean
        Return My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' BCM_SETSHIELD is sent with SendMessage to a button's window handle. A non-zero last argument
    ''' draws the elevation shield on the button, and zero removes it.
    ''' </summary>
    Public Class Win32

        '
        ' BCM_SETSHIELD: Adds a UAC shield to a button
        '
        Friend Const BCM_SETSHIELD As Int32 = &H1604

        Friend Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, _
                                                                   ByVal msg As UInt32, _
                                                                   ByVal sparam As UInt32, _
                                                                   ByVal lparam As UInt32) As UInt32

    End Class
    ' ----- Ende Prüfung Admin

End Class
