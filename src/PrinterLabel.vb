''' <summary>
''' Label formats in SBPL, SATO's printer language.
''' </summary>
Public Module PrinterLabel

    Private ReadOnly ESC As String = Chr(27)

    ''' <summary>
    ''' The 3-line label: Unit ID, TAG Type and EPC as text, and the EPC written to the label's RFID tag.
    ''' </summary>
    Public Function BuildLabelFormat(ByVal UnitId As Integer, ByVal IdType As Integer, ByVal EpcHex As String) As String
        Return ESC & "A" &
               ESC & "H0050" & ESC & "V0030" & ESC & "L0202" & ESC & "XMUnit ID: " & UnitId &
               ESC & "H0050" & ESC & "V0110" & ESC & "L0202" & ESC & "XMTAG Type: " & IdType &
               ESC & "H0050" & ESC & "V0190" & ESC & "XMEPC: " & EpcHex &
               ESC & "IP0e:h,epc:" & EpcHex & ";" &
               ESC & "Q1" &
               ESC & "Z"
    End Function

End Module
