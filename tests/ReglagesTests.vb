''' <summary>
''' Checks that settings survive a restart of the form. A Settings object is written to settings.xml
''' and must appear in a new form. Values changed in that form must be read back by a second one. An
''' absent file, or one that cannot be read, yields the defaults.
''' </summary>
Public Class ReglagesTests

    <Fact>
    Sub LesReglagesSontRelusEtReecrits()
        ' Niveau is what the form shows as its sensitivity; the time is kept as ticks.
        Dim s As New Settings With {.PortCom = "UDP", .AdresseIP = "10.0.0.7", .DecoderTime = New TimeSpan(8, 30, 15).Ticks, .Niveau = 42, .Vitesse = 9600}
        s.EcrireConfig()
        Try
            AvecFormulaire(Sub(f)
                               Assert.Equal("UDP", f.cbPortCOM.Text)
                               Assert.Equal("10.0.0.7", f.ipAdresse.Valeur)
                               Assert.Equal(New TimeSpan(8, 30, 15), f.dtCustomTime.Value.TimeOfDay)
                               Assert.Equal(42D, f.numSensibilite.Value)
                               Assert.True(f.rb9600.Checked)
                               f.ipAdresse.Valeur = "10.0.0.8"
                               f.dtCustomTime.Value = Date.Today.Add(New TimeSpan(9, 0, 1))
                               f.numSensibilite.Value = 5
                               f.rb19200.Checked = True
                           End Sub)
            ' The second form reads what the first was changed to, so the settings are written
            ' before it opens.
            AvecFormulaire(Sub(f)
                               Assert.Equal("UDP", f.cbPortCOM.Text)
                               Assert.Equal("10.0.0.8", f.ipAdresse.Valeur)
                               Assert.Equal(New TimeSpan(9, 0, 1), f.dtCustomTime.Value.TimeOfDay)
                               Assert.Equal(5D, f.numSensibilite.Value)
                               Assert.True(f.rb19200.Checked)
                               Assert.False(f.rb9600.Checked)
                           End Sub)
        Finally
            IO.File.Delete(FichierSettings)
        End Try
    End Sub

    <Fact>
    Sub UnFichierAbsentOuIlisibleDonneLesReglagesParDefaut()
        Try
            ' Nothing stands for a missing file; the cut-off XML for one that cannot be read. Both
            ' must give the same defaults.
            For Each contenu In {Nothing, "<Settings><Niveau>x"}
                IO.File.Delete(FichierSettings)
                If contenu IsNot Nothing Then IO.File.WriteAllText(FichierSettings, contenu)
                Dim s = Settings.LireConfig
                Assert.Equal("COM1", s.PortCom)
                Assert.Equal("192.168.0.10", s.AdresseIP)
                Assert.Equal(19200, s.Vitesse)
                Assert.Equal(New TimeSpan(12, 0, 0).Ticks, s.DecoderTime)
                Assert.Equal(0, s.Niveau)
            Next
        Finally
            ' Removing the file afterwards lets later tests start from the defaults.
            IO.File.Delete(FichierSettings)
        End Try
    End Sub

End Class
