''' <summary>
''' Holds the connection and decoder settings and saves them to, or loads them from, settings.xml in
''' the application folder through XmlSerialiser.
''' </summary>
<Serializable()> _
Public Class Settings
    Public PortCom As String = "COM1"
    Public AdresseIP As String = "192.168.0.10"
    Public Vitesse As Integer = 19200
    ''' <summary>
    ''' Twelve hours stored as ticks: 12 × 36,000,000,000 = 432,000,000,000.
    ''' </summary>
    Public DecoderTime As Long = (New TimeSpan(12, 0, 0)).Ticks
    Public Niveau As Integer = 0

    Public Sub EcrireConfig()
        Check_Decoder.XmlSerialiser.Ecrire(My.Application.Info.DirectoryPath + "\settings.xml", Me)
    End Sub

    Public Shared Function LireConfig() As Settings
        Dim config = CType(XmlSerialiser.Lire(My.Application.Info.DirectoryPath + "\settings.xml", GetType(Settings)), Settings)
        ' Lire returns Nothing when the file is missing or cannot be read, so the field defaults
        ' are used instead.
        If config Is Nothing Then
            config = New Settings
        End If
        Return config
    End Function


End Class
