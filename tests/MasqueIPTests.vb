''' <summary>
''' Checks the IP address field by driving it as a user would. Valeur sets the address and the text
''' shows each group padded to three digits, joined by " . "; an empty value falls back to
''' 192.168.0.10. Clicking, typing and arrow keys act on one group at a time, and every change
''' raises ChangementValeur.
''' </summary>
Public Class MasqueIPTests

    <Fact>
    Sub ValeurDonneLeTexteEtRevientParDefaut()
        AvecFormulaire(Sub(f)
                           f.ipAdresse.Valeur = "10.1.20.3"
                           Assert.Equal("010 . 001 . 020 . 003", f.ipAdresse.Text)
                           f.ipAdresse.Valeur = ""
                           Assert.Equal("192.168.0.10", f.ipAdresse.Valeur)
                           Assert.Equal("192 . 168 . 000 . 010", f.ipAdresse.Text)
                       End Sub)
    End Sub

    <Fact>
    Sub LesChiffresEtLesFlechesModifientLeGroupeChoisi()
        AvecFormulaire(Sub(f)
                           Dim ip = f.ipAdresse
                           Dim changements = 0
                           ip.Valeur = "127.0.0.2"
                           AddHandler ip.ChangementValeur, Sub(s) changements += 1
                           ' Events reach the control through its text box, as typing and clicking do.
                           Dim saisie = ip.Controls.OfType(Of TextBox).Single
                           Dim touche = Sub(k As Keys) Evenement(saisie, "OnKeyDown", New KeyEventArgs(k))
                           Dim taper = Sub(texte As String)
                                           For Each c In texte
                                               Evenement(saisie, "OnKeyPress", New KeyPressEventArgs(c))
                                           Next
                                       End Sub
                           ' Releasing the mouse near the right edge selects the last group, so
                           ' the typing that follows edits it.
                           Evenement(saisie, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, saisie.Width - 2, 5, 0))
                           taper("5")
                           Assert.Equal("127.0.0.25", ip.Valeur)
                           taper("5")
                           ' The second "5" made that group 255; Up wraps it to 0 and Down wraps
                           ' back to 255.
                           touche(Keys.Up)
                           Assert.Equal("127.0.0.0", ip.Valeur)
                           touche(Keys.Down)
                           Assert.Equal("127.0.0.255", ip.Valeur)
                           touche(Keys.Left)
                           touche(Keys.Left)
                           touche(Keys.Left)
                           taper("192")
                           Assert.Equal("192.0.0.255", ip.Valeur)
                           taper("5")
                           ip.UpButton()
                           Assert.Equal("6.0.0.255", ip.Valeur)
                           Assert.Equal("006 . 000 . 000 . 255", ip.Text)
                           ' Nine changes: 5, 5, Up, Down, the three digits of 192, 5, UpButton;
                           ' the Left keys change nothing.
                           Assert.Equal(9, changements)
                       End Sub)
    End Sub

End Class
