''' <summary>
''' Lists the serial port names that can actually be opened, trying each at 9600 baud, 8 data bits,
''' no parity and one stop bit.
''' </summary>
Module PortSerie

    Function GetPortDisponible() As String()
        Dim port As System.IO.Ports.SerialPort
        Dim listeDisponible = New List(Of String)

        For Each p In System.IO.Ports.SerialPort.GetPortNames
            port = New System.IO.Ports.SerialPort(p, 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One)
            Try
                ' A port that fails to open is logged to the console and left out of the list.
                port.Open()
                listeDisponible.Add(p)
                port.Close()
            Catch ex As Exception
                Console.WriteLine("PortSerie GetPortDisponible " + ex.Message)
            End Try
            port = Nothing
        Next
        Return listeDisponible.ToArray
    End Function


End Module
