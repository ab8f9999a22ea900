Public Class CX4Tests

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "cx4tests")

    Public Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    ''' <summary>Starts CX4.exe as a user does and waits until it has closed by itself.</summary>
    Private Function RunCX4(ByVal ParamArray args As String()) As Integer
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CX4.exe") & """ " & String.Join(" ", args))
        info.UseShellExecute = False
        Using p As Process = Process.Start(info)
            Assert.True(p.WaitForExit(60000), "CX4 did not close by itself")
            Return p.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub CommandLineRunWritesDestinationAndCloses()
        Dim source As String = Path.Combine(Dir, "in.txt"), destin As String = Path.Combine(Dir, "out.bin")
        File.WriteAllText(source, "Hello, World")
        File.Delete(destin)
        Assert.Equal(0, RunCX4("s:" & source, "d:" & destin, "r", "e"))
        Dim output As Byte() = File.ReadAllBytes(destin)
        Assert.Equal("Hello, World", System.Text.Encoding.ASCII.GetString(output, 0, 12))
        Assert.All(output.Skip(12), Sub(b) Assert.Equal(0, CInt(b)))
    End Sub

End Class
