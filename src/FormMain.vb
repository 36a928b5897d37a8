' A form that links to a device over either a serial port or UDP port 2008, sends it command
' strings from buttons and keystrokes, and appends whatever comes back to a text box. Settings are
' read into the controls at load and written back from them on close. Serial DataReceived events
' and a dedicated UDP receive thread both post incoming text to the UI thread through BeginInvoke
' into DataReceived, which may answer with an acknowledgement. SendData has no transport, and does
' nothing, until btConnect_Click has opened one.
Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.Text.Encoding
Imports System.IO.Ports


Public Class FormMain

    ''' <summary>
    ''' Replaced on every connect; set back to Nothing only when CloseConnection closes it while
    ''' open.
    ''' </summary>
    Private WithEvents MonPortCom As SerialPort ' Use IO.Ports.SerialPort for .NET Frameworks 2.0 and up

    ''' <summary>
    ''' Bound locally to port 2008; RemoteIP is the endpoint SendData sends to, and the thread runs
    ''' DataReceivedUdp.
    ''' </summary>
    Private MonClientUDP As UdpClient
    Private MonThreadReceptionUDP As Thread
    Private RemoteIP As IPEndPoint

    Private MesParametres As Settings

    ''' <summary>
    ''' Lets background receive code hand text to DataReceived on the UI thread.
    ''' </summary>
    Public Delegate Sub DelegateDataReceived(ByVal Data As String)

#Region " Init Form "

    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseConnection()
        EcrireParametre()
    End Sub


    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' "UDP" goes after the serial names, so index 0 is the first serial port, or UDP when
        ' there is none.
        cbPortCOM.Items.AddRange(PortSerie.GetPortDisponible)
        cbPortCOM.Items.Add("UDP")
        cbPortCOM.SelectedIndex = 0
        cbDistantLoopID.SelectedIndex = 0

        MonClientUDP = Nothing '' Une fois dans cet état, inutilisable, il faut la recréer
        ' Runs after the list is filled so a saved port name can be matched against it.
        LireParametre()
    End Sub

#End Region

#Region " Public Functions "

    Private Sub LireParametre()
        MesParametres = Settings.LireConfig
        If cbPortCOM.Items.Contains(MesParametres.PortCom) Then
            cbPortCOM.SelectedItem = MesParametres.PortCom
        ElseIf cbPortCOM.Items.Count > 0 Then
            cbPortCOM.SelectedIndex = 0
        End If

        ipAdresse.Valeur = MesParametres.AdresseIP

        ' DecoderTime holds ticks since midnight, e.g. 36000000000 ticks shows 01:00:00.
        dtCustomTime.Value = Date.Today.AddTicks(MesParametres.DecoderTime)
        numSensibilite.Value = MesParametres.Niveau
        rb9600.Checked = (MesParametres.Vitesse = 9600)
        ' Any stored speed other than 9600 selects 19200.
        rb19200.Checked = Not rb9600.Checked
    End Sub

    Private Sub EcrireParametre()
        MesParametres.PortCom = cbPortCOM.Text
        MesParametres.AdresseIP = ipAdresse.Valeur
        ' Only the time of day is kept; the date part is dropped.
        MesParametres.DecoderTime = dtCustomTime.Value.TimeOfDay.Ticks
        MesParametres.Niveau = System.Convert.ToInt32(numSensibilite.Value)
        MesParametres.Vitesse = If(rb9600.Checked, 9600, 19200)
        MesParametres.EcrireConfig()
    End Sub

    ''' <summary>
    ''' Also fires on cbDistantLoopID, but the outcome depends only on cbPortCOM's text.
    ''' </summary>
    Private Sub cbPortCOM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPortCOM.SelectedIndexChanged, cbDistantLoopID.SelectedIndexChanged
        If cbPortCOM.Text = "UDP" Then
            ipAdresse.Visible = True
            rb9600.Visible = False
            rb19200.Visible = False
        Else
            ipAdresse.Visible = False
            rb9600.Visible = True
            rb19200.Visible = True
        End If
    End Sub

    Private Sub CloseConnection()
        Try
            ' A serial port that exists but is closed falls through to the UDP check.
            If Not MonPortCom Is Nothing AndAlso MonPortCom.IsOpen Then
                MonPortCom.Close()
                ' Clearing the field makes SendData skip the serial branch afterwards.
                MonPortCom = Nothing
            ElseIf Not MonClientUDP Is Nothing Then
                ' The thread is aborted before its socket is closed: the other way round, Mono can
                ' crash on the abort.
                MonThreadReceptionUDP.Abort()
                MonClientUDP.Close()
                MonClientUDP = Nothing
            End If
        Catch Exp As SocketException
            Console.WriteLine("CloseConnection " & Exp.ErrorCode & " " & Exp.Message)
        Catch Exp As Exception
            Console.WriteLine("CloseConnection " & Exp.Message)
        End Try

    End Sub

#End Region

#Region " Others Functions "

    Private Sub btConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConnect.Click
        ' Detaching first keeps the old port from posting data while it closes; the handler is
        ' attached again to the new port below.
        If Not MonPortCom Is Nothing Then
            RemoveHandler MonPortCom.DataReceived, AddressOf DataReceivedComPort
        End If

        CloseConnection()

        If cbPortCOM.Text = "UDP" Then
            Try
                ' The same port number is used locally and remotely.
                MonClientUDP = New UdpClient(2008)
                RemoteIP = New IPEndPoint(IPAddress.Parse(ipAdresse.Valeur), 2008)

                MonThreadReceptionUDP = New Thread(New ThreadStart(AddressOf DataReceivedUdp))
                MonThreadReceptionUDP.Start()
            Catch Exp As Exception
                MessageBox.Show("UDP : " & Exp.Message)
            End Try
        Else
            Try
                ' Created at 19200 and lowered to 9600 before opening when that speed is chosen.
                MonPortCom = New SerialPort(cbPortCOM.Text, 19200, Parity.None, 8, StopBits.One)
                If rb9600.Checked Then
                    MonPortCom.BaudRate = 9600
                End If
                MonPortCom.Open()
            Catch Exp As Exception
                MessageBox.Show("COM : " & Exp.Message)
            End Try
        End If

        ' Also true when Open failed, so the handler is attached to a port that stays closed.
        If Not MonPortCom Is Nothing Then
            AddHandler MonPortCom.DataReceived, AddressOf DataReceivedComPort
        End If


        ' The same sequence btEtat sends, also repeated after each setting change below.
        SendData(Chr(27) & Chr(5))
    End Sub

    Private Sub SendData(ByVal cmd As String)
        Try
            If Not MonPortCom Is Nothing AndAlso MonPortCom.IsOpen Then
                MonPortCom.Write(cmd)
            ElseIf Not MonClientUDP Is Nothing Then
                ' Encoding.Default maps each character to bytes using the system code page.
                Dim bcmd As Byte() = System.Text.Encoding.Default.GetBytes(cmd)
                MonClientUDP.Send(bcmd, bcmd.Length, RemoteIP)
            End If
        Catch Exp As Exception
            MessageBox.Show("SendData " & Exp.Message)
        End Try
    End Sub

#End Region

#Region " Scope Send COM "

    Private Sub btCommande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStart.Click, btStop.Click, btAck.Click, btRepeter.Click, btTime.Click, btSensibilite.Click, btDistantLoopID.Click, btEtat.Click, btDistantLevel.Click
        If sender Is btStart Then
            SendData(Chr(27) & Chr(7))
        ElseIf sender Is btStop Then
            SendData(Chr(27) & Chr(19) & "\")
        ElseIf sender Is btEtat Then
            SendData(Chr(27) & Chr(5))
        ElseIf sender Is btAck Then
            SendData(Chr(27) & Chr(17))
        ElseIf sender Is btRepeter Then
            SendData(Chr(27) & Chr(18))

        ElseIf sender Is btTime Then
            If rbComputerTime.Checked Then
                ' Hour, minute and second each travel as one character whose code is the value,
                ' e.g. 14:05:09 gives Chr(14) Chr(5) Chr(9) between "H" and "t".
                SendData(Chr(27) & "H" & Chr(DateTime.Now.Hour) & Chr(DateTime.Now.Minute) & Chr(DateTime.Now.Second) & "t")
            Else
                SendData(Chr(27) & "H" & Chr(dtCustomTime.Value.Hour) & Chr(dtCustomTime.Value.Minute) & Chr(dtCustomTime.Value.Second) & "t")
            End If
            SendData(Chr(27) & Chr(5))

        ElseIf sender Is btSensibilite Then
            ' Always two digits: 7 is sent as "07".
            SendData(Chr(27) & Chr(30) & numSensibilite.Value.ToString("00"))
            SendData(Chr(27) & Chr(5))

        ElseIf sender Is btDistantLoopID Then
            ' The list index is zero-based, so the first entry sends "1".
            SendData(Chr(27) & "I" & (cbDistantLoopID.SelectedIndex + 1).ToString)
            SendData(Chr(27) & Chr(5))

        ElseIf sender Is btDistantLevel Then
            SendData(Chr(27) & "N" & "+")
            SendData(Chr(27) & Chr(5))

        End If
    End Sub

    Private Sub txtDataPortSerie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataPortSerie.KeyPress
        ' e.Handled is left unset, so the typed character also lands in the box besides being
        ' sent.
        SendData(e.KeyChar.ToString)
    End Sub

#End Region

#Region " Scope Event Data COM "

    Private Sub DataReceivedComPort(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        Try
            ' Runs on the serial port's thread; ReadExisting is read here, and BeginInvoke queues
            ' the text without waiting for the UI.
            BeginInvoke(New DelegateDataReceived(AddressOf DataReceived), MonPortCom.ReadExisting)
        Catch err As Exception
        End Try
    End Sub

#End Region

#Region " Scope Event Data UDP "

    Private Sub DataReceivedUdp()
        ' Receive overwrites this with each sender's address; datagrams from any source are
        ' accepted.
        Dim ExpediteurIP As New IPEndPoint(IPAddress.Any, 2008)
        Dim Bytes As Byte()

        ' Errors are logged and the loop goes on; it ends only when CloseConnection aborts the
        ' thread.
        While (True)
            Try
                Bytes = MonClientUDP.Receive(ExpediteurIP)
                BeginInvoke(New DelegateDataReceived(AddressOf DataReceived), System.Text.Encoding.Default.GetString(Bytes))
            Catch Exp As SocketException
                Console.WriteLine("SendDataUDP " & Exp.ErrorCode & " " & Exp.Message)
            Catch Exp As Exception
                Console.WriteLine("SendDataUDP " & Exp.Message)
            End Try
        End While
    End Sub

#End Region

#Region " Scope Event General Data "

    Private Sub DataReceived(ByVal Data As String)
        ' Chunks arrive in arbitrary pieces, so a line break is added only when this piece itself
        ' ends with "*".
        If Data.EndsWith("*") Then Data &= Chr(13) & Chr(10)
        ' Each BEL character becomes the warning line, with one beep per chunk.
        If Not Data.IndexOf(Chr(7)) = -1 Then
            My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
            Data = Data.Replace(Chr(7), ">>> YOU MUST ACK PASSING <<<" & Chr(13) & Chr(10))
        End If
        ' Moving the caret to the end and setting SelectedText appends without rewriting the whole
        ' Text.
        txtDataPortSerie.SelectionStart = txtDataPortSerie.Text.Length
        txtDataPortSerie.SelectedText = Data
        ' The inserted warning contains ">", so with auto-ack checked any chunk holding BEL also
        ' triggers an acknowledgement.
        If chkAutoAck.Checked AndAlso Not Data.IndexOf(">") = -1 Then
            SendData(Chr(27) & Chr(17))
        End If
        ' Trims the oldest 2000 characters, e.g. 32050 characters become 30050.
        If txtDataPortSerie.TextLength > 32000 Then
            txtDataPortSerie.Text = txtDataPortSerie.Text.Substring(2000)
        End If
    End Sub

#End Region

End Class
