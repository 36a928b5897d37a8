Imports System.IO.Ports

Public Class DemarrageTests

    <Fact>
    Sub LeProgrammeDemarreParSonPropreDemarrageEtResteOuvert()
        ' CodeBase is a file URI; LocalPath turns it into a path mono can be given.
        Dim exe = New Uri(GetType(FormMain).Assembly.CodeBase).LocalPath
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
        Try
            ' WaitForExit returns False if the program is still running after 5 seconds, meaning
            ' startup did not end it.
            Assert.False(p.WaitForExit(5000))
        Finally
            ' Killing it in Finally stops the window from outliving the test.
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

    <Fact>
    Sub LaFenetreOuvreAvecSesImagesEtSesConnexions()
        AvecFormulaire(Sub(f)
                           For Each b In {f.btConnect, f.btEtat, f.btRepeter, f.btAck, f.btStart, f.btStop, f.btTime, f.btDistantLoopID, f.btDistantLevel, f.btSensibilite}
                               Assert.NotNull(b.Image)
                           Next
                           Assert.NotNull(f.PictureBox1.Image)
                           Assert.Contains("UDP", f.cbPortCOM.Items.Cast(Of String))
                           ' Every entry other than UDP must be a serial port this machine has.
                           Assert.All(f.cbPortCOM.Items.Cast(Of String).Where(Function(p) p <> "UDP"), Sub(p) Assert.Contains(p, SerialPort.GetPortNames))
                       End Sub)
    End Sub

End Class
