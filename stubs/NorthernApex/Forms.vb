' Working replacement of the maker's NorthernApex.Windows.Forms library: only the members the program calls.
Imports System.Globalization

Namespace NorthernApex.Windows.Forms

    ''' <summary>
    ''' Range rules for text boxes: the text must parse as an Integer, or as a Double with at most
    ''' MaxDecimals decimals, within Min..Max. Blank text is invalid.
    ''' </summary>
    Public Class FormValidator

        Private Class Rule
            Public Min As Double
            Public Max As Double
            Public IsInteger As Boolean
            Public MaxDecimals As Integer
        End Class

        Private ReadOnly Rules As New Dictionary(Of Control, Rule)

        Public Sub AddInteger(ByVal ctrl As Control, ByVal argument2 As Integer, ByVal Min As Integer, ByVal Max As Integer, ByVal argument5 As Boolean, ByVal argument6 As Boolean)
            Rules(ctrl) = New Rule With {.Min = Min, .Max = Max, .IsInteger = True}
        End Sub

        Public Sub AddDouble(ByVal ctrl As Control, ByVal argument2 As Integer, ByVal Min As Double, ByVal Max As Double, ByVal MaxDecimals As Integer, ByVal argument6 As Boolean, ByVal argument7 As Boolean)
            Rules(ctrl) = New Rule With {.Min = Min, .Max = Max, .MaxDecimals = MaxDecimals}
        End Sub

        Public Function IsControlValid(ByVal ctrl As Control) As Boolean
            Dim r As Rule = Rules(ctrl)
            Dim text As String = ctrl.Text.Trim()
            Dim value As Double
            If r.IsInteger Then
                Dim intValue As Integer
                If Not Integer.TryParse(text, NumberStyles.Integer, CultureInfo.CurrentCulture, intValue) Then Return False
                value = intValue
            Else
                If Not Double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, value) Then Return False
                Dim separator As Integer = text.IndexOf(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                If separator >= 0 AndAlso text.Length - separator - 1 > r.MaxDecimals Then Return False
            End If
            Return value >= r.Min AndAlso value <= r.Max
        End Function

    End Class

    ''' <summary>
    ''' A modal message box with large text and buttons for touch screens.
    ''' </summary>
    Public Class BigMessageBox

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                                    ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions) As DialogResult
            Dim results() As DialogResult
            Select Case buttons
                Case MessageBoxButtons.OKCancel : results = {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : results = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
                Case MessageBoxButtons.YesNoCancel : results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : results = {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.RetryCancel : results = {DialogResult.Retry, DialogResult.Cancel}
                Case Else : results = {DialogResult.OK}
            End Select

            Using frm As New Form With {.Text = caption, .Font = New Font("Microsoft Sans Serif", 18.0!), .FormBorderStyle = FormBorderStyle.FixedDialog,
                                        .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(640, 260),
                                        .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
                Dim pic As New PictureBox With {.Location = New Point(20, 20), .Size = New Size(48, 48), .SizeMode = PictureBoxSizeMode.CenterImage}
                Select Case icon
                    Case MessageBoxIcon.Error : pic.Image = SystemIcons.Error.ToBitmap()
                    Case MessageBoxIcon.Warning : pic.Image = SystemIcons.Warning.ToBitmap()
                    Case MessageBoxIcon.Information : pic.Image = SystemIcons.Information.ToBitmap()
                    Case MessageBoxIcon.Question : pic.Image = SystemIcons.Question.ToBitmap()
                End Select
                Dim lbl As New Label With {.Text = text, .Location = New Point(80, 20), .Size = New Size(540, 150)}
                If (options And MessageBoxOptions.RightAlign) <> 0 Then lbl.TextAlign = ContentAlignment.TopRight
                frm.Controls.AddRange({pic, lbl})

                For i As Integer = 0 To results.Length - 1
                    Dim btn As New Button With {.Text = results(i).ToString(), .DialogResult = results(i), .Size = New Size(140, 60),
                                                .Location = New Point(frm.ClientSize.Width - (results.Length - i) * 150, 180)}
                    frm.Controls.Add(btn)
                    If i = CInt(defaultButton) \ 256 Then frm.AcceptButton = btn
                Next
                Return frm.ShowDialog()
            End Using
        End Function

    End Class

End Namespace
