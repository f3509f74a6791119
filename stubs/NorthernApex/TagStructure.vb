' Working replacement of the maker's NAPEX.CabineTrack.TagStructure library: only the members the program calls.
Imports NorthernApex.RFID.EPCglobal.TDS

Namespace NAPEX.CabineTrack.TagStructure

    ''' <summary>
    ''' A 128-bit EPC: the header byte, IdType in 7 bits, UnitId in 30 bits, the remaining bits zero.
    ''' </summary>
    Public Class Zenvilix128
        Inherits EpcTag

        Public Const Header As Byte = &H3A
        Public ReadOnly Property IdType As Integer
        Public ReadOnly Property UnitId As Integer

        Public Sub New(ByVal IdType As Integer, ByVal UnitId As Integer)
            MyBase.New(Encode(IdType, UnitId))
            Me.IdType = IdType
            Me.UnitId = UnitId
        End Sub

        Private Shared Function Encode(ByVal IdType As Integer, ByVal UnitId As Integer) As Byte()
            If IdType < 0 OrElse IdType > 127 Then Throw New ArgumentOutOfRangeException(NameOf(IdType), IdType, "IdType must fit 7 bits.")
            If UnitId < 0 OrElse UnitId > 1073741823 Then Throw New ArgumentOutOfRangeException(NameOf(UnitId), UnitId, "UnitId must fit 30 bits.")
            ' The upper 64 bits: header (8), IdType (7), UnitId (30), then zeros.
            Dim upper As ULong = (CULng(Header) << 56) Or (CULng(IdType) << 49) Or (CULng(UnitId) << 19)
            Dim bytes(15) As Byte
            For i As Integer = 0 To 7
                bytes(i) = CByte((upper >> (56 - 8 * i)) And &HFFUL)
            Next
            Return bytes
        End Function

        Friend Shared Function Decode(ByVal bytes() As Byte) As EpcTag
            Dim upper As ULong = 0
            For i As Integer = 0 To 7
                upper = (upper << 8) Or bytes(i)
            Next
            Return New Zenvilix128(CInt((upper >> 49) And &H7FUL), CInt((upper >> 19) And &H3FFFFFFFUL))
        End Function
    End Class

    Public Class Zenvilix128Factory

        ''' <summary>Makes the Zenvilix128 scheme known to the TDS tag factory under its header.</summary>
        Public Shared Sub Register()
            TagFactory.Register(Zenvilix128.Header, AddressOf Zenvilix128.Decode)
        End Sub

    End Class

End Namespace
