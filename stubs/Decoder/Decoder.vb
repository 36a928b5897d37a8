' Stand-in for the timing decoder, a device that is not rebuilt here: it reads the commands that
' the program sends and answers each with one record ending in "*", computed from its own state.
' Usage: Decoder <address>            UDP on <address>:2008, e.g. 127.0.0.2
'        Decoder <port> <baud rate>   serial port, read with a blocking loop
Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Text

Module Decoder

    ' One byte a character, so what is echoed goes back exactly as it came.
    Private ReadOnly Octets As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly Attente As New StringBuilder

    Private EnMarche As Boolean
    Private DecalageHorloge As TimeSpan
    Private Sensibilite As Integer
    Private Boucle As Integer = 1
    Private Niveau As Integer
    Private NumeroPassage As Integer
    Private DernierPassage As String = ""

    Sub Main(ByVal args As String())
        Dim adresse As IPAddress = Nothing
        If args.Length = 1 AndAlso IPAddress.TryParse(args(0), adresse) Then
            Dim client As New UdpClient()
            client.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            client.Client.Bind(New IPEndPoint(adresse, 2008))
            Console.WriteLine("Decoder stand-in on UDP " & adresse.ToString & ":2008")
            Dim source As New IPEndPoint(IPAddress.Any, 0)
            While True
                For Each reponse In Traiter(Octets.GetString(client.Receive(source)))
                    Dim b = Octets.GetBytes(reponse)
                    client.Send(b, b.Length, source)
                Next
            End While
        ElseIf args.Length = 2 Then
            Dim port As New SerialPort(args(0), Integer.Parse(args(1)), Parity.None, 8, StopBits.One)
            port.Open()
            Console.WriteLine("Decoder stand-in on " & args(0) & " at " & args(1))
            Dim tampon(255) As Byte
            While True
                Dim n = port.Read(tampon, 0, tampon.Length)
                For Each reponse In Traiter(Octets.GetString(tampon, 0, n))
                    port.Write(reponse)
                Next
            End While
        Else
            Console.WriteLine("Usage: Decoder <address> | Decoder <port> <baud rate>")
        End If
    End Sub

    Private Function Horloge() As String
        Return DateTime.Now.Add(DecalageHorloge).ToString("HH:mm:ss")
    End Function

    Private Function Passage() As String
        NumeroPassage += 1
        DernierPassage = "PASSING " & NumeroPassage & " B0" & Boucle & " " & Horloge() & "*"
        Return DernierPassage & Chr(7)
    End Function

    ''' <summary>
    ''' Takes what arrived and returns the replies, one per complete command; a command cut short
    ''' waits for the rest.
    ''' </summary>
    Function Traiter(ByVal recu As String) As List(Of String)
        Dim reponses As New List(Of String)
        Attente.Append(recu)
        While Attente.Length > 0
            Dim longueur = LongueurCommande()
            If longueur = 1 Then
                reponses.Add(Attente(0))
                Attente.Remove(0, 1)
                Continue While
            End If
            If longueur = 0 OrElse Attente.Length < longueur Then Exit While
            Dim cmd = Attente.ToString(1, longueur - 1)
            Attente.Remove(0, longueur)
            Select Case cmd(0)
                Case Chr(5)
                    reponses.Add("STATUS " & If(EnMarche, "RUNNING", "STOPPED") & " TIME " & Horloge() & " SENSITIVITY " & Sensibilite.ToString("00") & " LOOP B0" & Boucle & " LEVEL " & Niveau & "*")
                Case Chr(7)
                    EnMarche = True
                    reponses.Add("STARTED " & Horloge() & "*")
                    reponses.Add(Passage())
                Case Chr(19)
                    EnMarche = False
                    reponses.Add("STOPPED " & Horloge() & "*")
                Case Chr(17)
                    reponses.Add("ACK " & If(DernierPassage = "", "NO PASSING*", DernierPassage))
                Case Chr(18)
                    reponses.Add(If(DernierPassage = "", "NO PASSING*", DernierPassage & Chr(7)))
                Case "H"c
                    DecalageHorloge = New TimeSpan(Asc(cmd(1)), Asc(cmd(2)), Asc(cmd(3))) - DateTime.Now.TimeOfDay
                    reponses.Add("TIME " & Horloge() & "*")
                Case Chr(30)
                    Sensibilite = Integer.Parse(cmd.Substring(1))
                    reponses.Add("SENSITIVITY " & Sensibilite.ToString("00") & "*")
                Case "I"c
                    Boucle = Integer.Parse(cmd(1))
                    reponses.Add("LOOP B0" & Boucle & "*")
                Case "N"c
                    Niveau += 10
                    reponses.Add("LEVEL " & Niveau & "*")
            End Select
        End While
        Return reponses
    End Function

    ''' <summary>
    ''' Length of the command at the head of Attente, ESC included; 0 until its second character
    ''' has come, and 1 for a character that starts no command, which is echoed.
    ''' </summary>
    Private Function LongueurCommande() As Integer
        If Attente(0) <> Chr(27) Then Return 1
        If Attente.Length < 2 Then Return 0
        Select Case Attente(1)
            Case Chr(5), Chr(7), Chr(17), Chr(18) : Return 2
            Case Chr(19), "I"c, "N"c : Return 3
            Case Chr(30) : Return 4
            Case "H"c : Return 6
            Case Else : Return 1
        End Select
    End Function

End Module
