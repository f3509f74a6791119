Imports System.Xml.Serialization

''' <summary>
''' The start of the program and its settings, read from the settings file beside the exe.
''' </summary>
Public Module App

    Public ReadOnly Property Configuration As AppSettings = AppSettings.Read()

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim frm As New FrmMain
        ' Restores the window saved by FrmMain.SaveWindowState at the last close.
        If Not Configuration.Bounds.IsEmpty Then
            frm.StartPosition = FormStartPosition.Manual
            frm.Bounds = Configuration.Bounds
            frm.WindowState = Configuration.WindowState
        End If
        Application.Run(frm)
    End Sub

End Module

Public Class AppSettings

    Public Shared ReadOnly FilePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CabineTrackZenvilixPrinter.Settings.xml")

    Public Property VerboseLoggingEnabled As Boolean
    Public Property Bounds As Rectangle
    Public Property WindowState As FormWindowState
    Public Property Previous_Time_Interval As DateTime
    Public Property InstalledResourceCode As String = ""
    Public Property CoreEndPointName As String = ""
    Public Property StationName As String = ""
    Public Property Max_Tags_On_Screen As Integer
    Public Property PrinterIPAddress As String = "127.0.0.1"

    ''' <summary>
    ''' Reads the settings file; a missing file gives the defaults.
    ''' </summary>
    Public Shared Function Read() As AppSettings
        If Not File.Exists(FilePath) Then Return New AppSettings
        Using stream As FileStream = File.OpenRead(FilePath)
            Return CType(New XmlSerializer(GetType(AppSettings)).Deserialize(stream), AppSettings)
        End Using
    End Function

    Public Sub Write()
        Using stream As FileStream = File.Create(FilePath)
            Dim serializer As New XmlSerializer(GetType(AppSettings))
            serializer.Serialize(stream, Me)
        End Using
    End Sub

End Class
