''' <summary>
''' The About window: the program's title and version from My.Application.Info, and an OK button
''' that closes it.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Private lblTitle As New Label
    Private lblVersion As New Label
    Private WithEvents btnOK As New Button

    ''' <summary>
    ''' Builds the whole window in code: a fixed-size dialog centred on the screen, with its
    ''' caption, title and version read from the application's assembly information when it is made.
    ''' </summary>
    Public Sub New()
        Me.Text = "About " + My.Application.Info.Title
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(280, 110)
        lblTitle.SetBounds(12, 12, 256, 20)
        lblTitle.Text = My.Application.Info.Title
        lblVersion.SetBounds(12, 36, 256, 20)
        lblVersion.Text = "Version " + My.Application.Info.Version.ToString
        btnOK.SetBounds(193, 72, 75, 26)
        btnOK.Text = "OK"
        Me.Controls.AddRange(New Control() {lblTitle, lblVersion, btnOK})
        ' Enter (AcceptButton) and Escape (CancelButton) both press btnOK, so either key runs
        ' btnOK_Click and closes the window.
        Me.AcceptButton = btnOK
        Me.CancelButton = btnOK
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
