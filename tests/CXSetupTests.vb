Public Class CXSetupTests

    <Fact>
    Public Sub StartShowsWordAndSystem()
        Using form As New CXSetup.CXSetup
            form.Show()
            Assert.Equal("Word 2016 (16.0)", form.SWordVer.Text)
            Assert.Equal(My.Computer.Info.OSFullName, form.SOSName.Text)
            Assert.Equal(My.Computer.Info.OSVersion, form.SOSVersion.Text)
            Assert.True(form.BtnCont1.Enabled)
        End Using
    End Sub

End Class
