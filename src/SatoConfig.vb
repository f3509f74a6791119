''' <summary>
''' Where the SATO label printer is: raw TCP printing on port 9100 at Address.
''' </summary>
Public Class SatoConfig

    Public Const Port As Integer = 9100

    Public ReadOnly Property Address As String
    ''' <summary>A printer on a serial port; only network printers are supported.</summary>
    Public ReadOnly Property UseSerialPort As Boolean

    Public Sub New(ByVal Address As String, ByVal UseSerialPort As Boolean)
        Me.Address = Address
        Me.UseSerialPort = UseSerialPort
    End Sub

End Class
