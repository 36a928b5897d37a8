Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The test is the decoder: it listens where the program sends, 127.0.0.2:2008, and answers.
''' </summary>
Public Class DecodeurTests
    Implements IDisposable

    Private ReadOnly Decodeur As New UdpClient
    ''' <summary>
    ''' Each Receive overwrites this with the sender's endpoint, so Repondre always answers the
    ''' endpoint the program last sent from; it must not be used before the first Recu.
    ''' </summary>
    Private Programme As New IPEndPoint(IPAddress.Any, 0)

    Sub New()
        Decodeur.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        Decodeur.Client.Bind(New IPEndPoint(IPAddress.Parse("127.0.0.2"), 2008))
        ' After 5 seconds with no datagram, Receive throws SocketException, so a command the
        ' program never sends fails the test instead of hanging it.
        Decodeur.Client.ReceiveTimeout = 5000
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Decodeur.Close()
    End Sub

    Private Function Recu() As String
        Return Encoding.Default.GetString(Decodeur.Receive(Programme))
    End Function

    Private Sub Repondre(ByVal texte As String)
        Dim b = Encoding.Default.GetBytes(texte)
        Decodeur.Send(b, b.Length, Programme)
    End Sub

    ''' <summary>
    ''' Choosing UDP and clicking Connect makes the program send ESC ENQ at once, so the tests call
    ''' Recu once after this to drop that status request.
    ''' </summary>
    Private Sub Connecter(ByVal f As FormMain)
        f.cbPortCOM.SelectedItem = "UDP"
        f.ipAdresse.Valeur = "127.0.0.2"
        f.btConnect.PerformClick()
    End Sub

    <Fact>
    Sub LaConnexionChoisieMontreAdresseOuVitesse()
        AvecFormulaire(Sub(f)
                           f.cbPortCOM.SelectedItem = "UDP"
                           Assert.True(f.ipAdresse.Visible)
                           Assert.False(f.rb9600.Visible OrElse f.rb19200.Visible)
                           ' Adding COM9 and selecting it switches the form to serial mode, where
                           ' the baud rate buttons replace the address field.
                           f.cbPortCOM.SelectedIndex = f.cbPortCOM.Items.Add("COM9")
                           Assert.False(f.ipAdresse.Visible)
                           Assert.True(f.rb9600.Visible AndAlso f.rb19200.Visible)
                       End Sub)
    End Sub

    <Fact>
    Sub ConnecterDemandeLEtat()
        AvecFormulaire(Sub(f)
                           Connecter(f)
                           Assert.Equal(Chr(27) & Chr(5), Recu())
                       End Sub)
    End Sub

    <Fact>
    Sub ChaqueCommandeEnvoieSesOctets()
        AvecFormulaire(Sub(f)
                           Connecter(f)
                           Recu()
                           f.rbCustomTime.Checked = True
                           f.dtCustomTime.Value = Date.Today.Add(New TimeSpan(14, 5, 9))
                           f.numSensibilite.Value = 7
                           f.cbDistantLoopID.SelectedIndex = 2
                           Dim etat = Chr(27) & Chr(5)
                           ' Each button maps to the datagrams it must send, in order; the four
                           ' setting commands are each followed by a status request. Worked:
                           ' 14:05:09 becomes ESC "H", then the bytes 14, 5 and 9, then "t";
                           ' sensitivity 7 is padded to "07"; loop index 2 is sent as "I3".
                           Dim attendus = New Dictionary(Of Button, String()) From {
                               {f.btTime, {Chr(27) & "H" & Chr(14) & Chr(5) & Chr(9) & "t", etat}},
                               {f.btSensibilite, {Chr(27) & Chr(30) & "07", etat}},
                               {f.btDistantLoopID, {Chr(27) & "I3", etat}},
                               {f.btDistantLevel, {Chr(27) & "N+", etat}},
                               {f.btStop, {Chr(27) & Chr(19) & "\"}},
                               {f.btStart, {Chr(27) & Chr(7)}},
                               {f.btAck, {Chr(27) & Chr(17)}},
                               {f.btRepeter, {Chr(27) & Chr(18)}},
                               {f.btEtat, {etat}}}
                           For Each commande In attendus
                               commande.Key.PerformClick()
                               For Each envoi In commande.Value
                                   Assert.Equal(envoi, Recu())
                               Next
                           Next
                           ' A key typed in the text box goes to the decoder unchanged, as a
                           ' one-byte datagram.
                           Evenement(f.txtDataPortSerie, "OnKeyPress", New KeyPressEventArgs("a"c))
                           Assert.Equal("a", Recu())
                       End Sub)
    End Sub

    <Fact>
    Sub LesReponsesSontAfficheesEtLesPassagesAcquittes()
        AvecFormulaire(Sub(f)
                           Connecter(f)
                           Recu()
                           Dim texte = f.txtDataPortSerie
                           Repondre("STATUS*")
                           ' A reply ending in "*" is shown followed by a line break.
                           Assert.True(Attendre(Function() texte.Text.EndsWith("STATUS*" & vbCrLf)))

                           Repondre("PASSING 1*" & Chr(7))
                           ' A trailing BEL marks a passing: the form shows a warning after it
                           ' and, with automatic acknowledgement on, answers ESC DC1.
                           Assert.True(Attendre(Function() texte.Text.EndsWith("PASSING 1*>>> YOU MUST ACK PASSING <<<" & vbCrLf)))
                           Assert.Equal(Chr(27) & Chr(17), Recu())

                           f.chkAutoAck.Checked = False
                           Repondre("PASSING 2*" & Chr(7))
                           Assert.True(Attendre(Function() texte.Text.EndsWith("PASSING 2*>>> YOU MUST ACK PASSING <<<" & vbCrLf)))
                           ' With auto-ack off, nothing must arrive; the shorter timeout keeps the
                           ' expected SocketException quick.
                           Decodeur.Client.ReceiveTimeout = 500
                           Assert.Throws(Of SocketException)(Function() Recu())

                           ' 31990 characters plus 20 received would make 32010; the box is cut
                           ' back to 30010, 2000 fewer, keeping the newest text at its end. This
                           ' reply has no "*", so no line break follows it.
                           texte.Text = New String("x"c, 31990)
                           Repondre("0123456789abcdefghij")
                           Assert.True(Attendre(Function() texte.TextLength = 30010))
                           Assert.EndsWith("0123456789abcdefghij", texte.Text)
                       End Sub)
    End Sub

End Class
