' Stand-in for Microsoft Word's automation object (Word.Application), which is a host program
' that cannot be had here. It holds only what CXSetup's GetWordParam reads: the version, Word's
' per-user STARTUP and Templates folders under the user's application-data folder (created as an
' installed Word has them), the active printer (CUPS's default destination), and Quit. The
' environment variable CXSETUP_WORD_VERSION chooses another version than 16.0.
Imports System.Diagnostics
Imports System.IO

Public Class Application

    Private ReadOnly AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(AppData, "Microsoft", "Word", "STARTUP"))
        Directory.CreateDirectory(Path.Combine(AppData, "Microsoft", "Templates"))
    End Sub

    Public ReadOnly Property Version As String
        Get
            Return If(Environment.GetEnvironmentVariable("CXSETUP_WORD_VERSION"), "16.0")
        End Get
    End Property

    Public ReadOnly Property StartupPath As String
        Get
            Return AppData & "\Microsoft\Word\STARTUP"
        End Get
    End Property

    Public ReadOnly Property NormalTemplate As Template
        Get
            Return New Template(AppData & "\Microsoft\Templates")
        End Get
    End Property

    ''' <summary>The system's default printer, as Word starts with it.</summary>
    Public ReadOnly Property ActivePrinter As String
        Get
            Dim lpstat As New ProcessStartInfo("lpstat", "-d") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Dim answer As String = Process.Start(lpstat).StandardOutput.ReadToEnd()
            Return If(answer.StartsWith("system default destination: "), answer.Substring(28).Trim(), "")
        End Get
    End Property

    Public Sub Quit()
    End Sub

End Class

Public Class Template

    Public ReadOnly Property Path As String

    Public Sub New(ByVal folder As String)
        Path = folder
    End Sub

End Class
