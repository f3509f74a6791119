' Working replacement of the maker's NorthernApex.RFID.EPCglobal.TDS library: only the members the program calls.

Namespace NorthernApex.RFID.EPCglobal.TDS

    ''' <summary>
    ''' An EPC held as bytes, first byte the header that names its scheme.
    ''' </summary>
    Public MustInherit Class EpcTag
        Protected ReadOnly Bytes() As Byte

        Protected Sub New(ByVal bytes() As Byte)
            Me.Bytes = bytes
        End Sub

        ''' <summary>The EPC as upper-case hex digits.</summary>
        Public Function GetHexString() As String
            Return BitConverter.ToString(Bytes).Replace("-", "")
        End Function

        ''' <summary>The EPC as upper-case hex digits in groups of four separated by single spaces.</summary>
        Public Function GetHexStringFull() As String
            Dim hex As String = GetHexString()
            Dim groups As New List(Of String)
            For i As Integer = 0 To hex.Length - 1 Step 4
                groups.Add(hex.Substring(i, Math.Min(4, hex.Length - i)))
            Next
            Return String.Join(" ", groups)
        End Function
    End Class

    ''' <summary>
    ''' Turns an EPC hex string back into a tag of the scheme registered for its header byte.
    ''' </summary>
    Public Class TagFactory
        Private Shared ReadOnly Schemes As New Dictionary(Of Byte, Func(Of Byte(), EpcTag))

        Public Shared Sub Register(ByVal header As Byte, ByVal create As Func(Of Byte(), EpcTag))
            SyncLock Schemes
                Schemes(header) = create
            End SyncLock
        End Sub

        ''' <summary>Spaces in the hex string are ignored. An unknown header throws NotSupportedException.</summary>
        Public Shared Function Create(ByVal hex As String) As EpcTag
            hex = hex.Replace(" ", "")
            Dim bytes(hex.Length \ 2 - 1) As Byte
            For i As Integer = 0 To bytes.Length - 1
                bytes(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
            Next
            Dim creator As Func(Of Byte(), EpcTag) = Nothing
            SyncLock Schemes
                If Not Schemes.TryGetValue(bytes(0), creator) Then Throw New NotSupportedException("No tag scheme registered for header " & hex.Substring(0, 2))
            End SyncLock
            Return creator(bytes)
        End Function
    End Class

End Namespace
