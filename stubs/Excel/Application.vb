' Stand-in for Excel (the host program), which is not on this machine and has no COM here.
' It holds only the members that MyXLApp calls and keeps the add-in library in plain folders:
' the base folder is EXCEL_HOME, else ExcelStandIn under the user's application data.

Public Class Application

    Private ReadOnly mBasePath As String

    Public Sub New()
        mBasePath = Environment.GetEnvironmentVariable("EXCEL_HOME")
        If String.IsNullOrEmpty(mBasePath) Then
            mBasePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ExcelStandIn")
        End If
        Directory.CreateDirectory(LibraryPath)
        Directory.CreateDirectory(StartupPath)
    End Sub

    Public ReadOnly Property Version() As String
        Get
            Return GetType(Application).Assembly.GetName().Version.ToString()
        End Get
    End Property

    Public ReadOnly Property LibraryPath() As String
        Get
            Return Path.Combine(mBasePath, "Library")
        End Get
    End Property

    Public ReadOnly Property StartupPath() As String
        Get
            Return Path.Combine(mBasePath, "XLSTART")
        End Get
    End Property

    ' The add-in whose workbook title (the first line of its file) is the given title.
    Public ReadOnly Property AddIns(ByVal title As String) As AddIn
        Get
            For Each file As String In Directory.GetFiles(LibraryPath, "*.xla")
                Using reader As New StreamReader(file)
                    If reader.ReadLine() = title Then Return New AddIn(Path.Combine(mBasePath, title & ".installed"))
                End Using
            Next
            Throw New COMException("Unknown add-in: " & title)
        End Get
    End Property

    Public Sub Quit()
    End Sub

End Class

' Installed is kept as a marker file in the base folder, so that it lasts from one Application to the next.
Public Class AddIn

    Private ReadOnly mMarkerFile As String

    Friend Sub New(ByVal markerFile As String)
        mMarkerFile = markerFile
    End Sub

    Public Property Installed() As Boolean
        Get
            Return File.Exists(mMarkerFile)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                File.WriteAllText(mMarkerFile, "")
            Else
                File.Delete(mMarkerFile)
            End If
        End Set
    End Property

End Class
