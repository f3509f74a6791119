''' <summary>
''' Asks for a password: OK closes with DialogResult.OK, Cancel with DialogResult.Cancel.
''' </summary>
Public Class FrmEnterPassword

    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Text
        End Get
    End Property

End Class
