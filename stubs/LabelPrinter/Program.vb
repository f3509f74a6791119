' Stand-in for the SATO label printer (a network device, not rebuilt here): it listens for raw TCP
' on 127.0.0.1, port 9100 unless an argument gives another, takes one connection at a time, splits
' what arrives into jobs at ESC A ... ESC Z and prints each job's text lines and the EPC it would
' write to the label's RFID tag.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program

    Private ReadOnly ESC As Char = Chr(27)

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 9100)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Label printer stand-in listening on 127.0.0.1:{0}", port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Console.WriteLine("Connected: {0}", client.Client.RemoteEndPoint)
                Dim received As New StringBuilder
                Dim buffer(4095) As Byte
                Dim count As Integer = client.GetStream().Read(buffer, 0, buffer.Length)
                Do While count > 0
                    received.Append(Encoding.ASCII.GetString(buffer, 0, count))
                    PrintJobs(received)
                    count = client.GetStream().Read(buffer, 0, buffer.Length)
                Loop
                Console.WriteLine("Disconnected")
            End Using
        Loop
    End Sub

    ''' <summary>Prints and removes each complete job, ESC A ... ESC Z, at the start of received.</summary>
    Private Sub PrintJobs(ByVal received As StringBuilder)
        Dim text As String = received.ToString()
        Dim jobEnd As Integer = text.IndexOf(ESC & "Z")
        Do While jobEnd >= 0
            Dim jobStart As Integer = text.IndexOf(ESC & "A")
            If jobStart >= 0 AndAlso jobStart < jobEnd Then
                Console.WriteLine("--- Label ---")
                For Each command As String In text.Substring(jobStart + 2, jobEnd - jobStart - 2).Split(ESC)
                    If command.StartsWith("XM") Then Console.WriteLine("Text: {0}", command.Substring(2))
                    If command.StartsWith("IP0e:h,epc:") Then Console.WriteLine("RFID EPC write: {0}", command.Substring(11).TrimEnd(";"c))
                    If command.StartsWith("Q") Then Console.WriteLine("Quantity: {0}", command.Substring(1))
                Next
            End If
            text = text.Substring(jobEnd + 2)
            jobEnd = text.IndexOf(ESC & "Z")
        Loop
        received.Clear().Append(text)
    End Sub

End Module
