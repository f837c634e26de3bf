''' <summary>
''' The About dialog: the program's title and version from My.Application.Info, closed with OK.
''' </summary>
Public Class AboutBox1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As New System.Windows.Forms.Label
    Friend WithEvents OKButton As New System.Windows.Forms.Button

    ''' <summary>
    ''' The layout is built in code: the label sits at the top and the OK button at the lower right.
    ''' The button's right edge (197 + 75 = 272) lines up with the label's (12 + 260), which leaves
    ''' a 12-pixel margin inside the 284-wide client area.
    ''' </summary>
    Public Sub New()
        Label1.SetBounds(12, 12, 260, 40)
        OKButton.SetBounds(197, 60, 75, 23)
        OKButton.Text = "OK"
        ' With this DialogResult, a click closes a dialog opened by ShowDialog and returns OK.
        ' AcceptButton lets Enter do the same.
        OKButton.DialogResult = DialogResult.OK
        Controls.Add(Label1)
        Controls.Add(OKButton)
        AcceptButton = OKButton
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New System.Drawing.Size(284, 95)
    End Sub

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title
        ' The title goes on the first line and the version on the second.
        Label1.Text = My.Application.Info.Title & vbCrLf & "Versione " & My.Application.Info.Version.ToString
    End Sub
End Class
