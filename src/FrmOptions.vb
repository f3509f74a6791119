''' <summary>
''' Shows and edits the printer and station settings. OK stores them in App.Configuration and
''' writes the settings file; Cancel, or closing the box, stores nothing.
''' </summary>
Public Class FrmOptions

    Private ReadOnly m_ViewOnly As Boolean

    ''' <param name="ViewOnly">True shows the settings without letting them be changed.</param>
    Sub New(ByVal ViewOnly As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        m_ViewOnly = ViewOnly

    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        MyBase.OnLoad(e)

        txtPrinterIPAddress.Text = App.Configuration.PrinterIPAddress
        txtCoreEndPointName.Text = App.Configuration.CoreEndPointName
        txtStationName.Text = App.Configuration.StationName
        nudMaxTagsOnScreen.Value = Math.Max(nudMaxTagsOnScreen.Minimum, Math.Min(nudMaxTagsOnScreen.Maximum, App.Configuration.Max_Tags_On_Screen))
        btnOK.Enabled = Not m_ViewOnly

    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        App.Configuration.PrinterIPAddress = txtPrinterIPAddress.Text.Trim()
        App.Configuration.CoreEndPointName = txtCoreEndPointName.Text.Trim()
        App.Configuration.StationName = txtStationName.Text.Trim()
        App.Configuration.Max_Tags_On_Screen = CInt(nudMaxTagsOnScreen.Value)
        App.Configuration.Write()

    End Sub

End Class
