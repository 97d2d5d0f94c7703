''' <summary>
''' The About window: the program's name, version and company, and a button that closes it.
''' </summary>
Public Class About
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The labels get no text here or in the constructor; About_Load fills them from the
    ''' application's assembly information when the form loads.
    ''' </summary>
    Friend WithEvents lbProductName As System.Windows.Forms.Label
    Friend WithEvents lbVersion As System.Windows.Forms.Label
    Friend WithEvents lbCompanyName As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        Me.lbProductName = New System.Windows.Forms.Label()
        Me.lbVersion = New System.Windows.Forms.Label()
        Me.lbCompanyName = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        ' Labels sit 24 pixels apart at y = 12, 36 and 60, each 260 wide from x = 12, ending 12
        ' pixels short of the 284-wide client area's right edge.
        Me.lbProductName.Location = New System.Drawing.Point(12, 12)
        Me.lbProductName.Size = New System.Drawing.Size(260, 20)
        Me.lbVersion.Location = New System.Drawing.Point(12, 36)
        Me.lbVersion.Size = New System.Drawing.Size(260, 20)
        Me.lbCompanyName.Location = New System.Drawing.Point(12, 60)
        Me.lbCompanyName.Size = New System.Drawing.Size(260, 20)
        ' With the default 75 by 23 button size, x = 197 and y = 90 put its far corner at 272,
        ' 113, which is 12 pixels inside the 284 by 125 client area.
        Me.btnOK.Location = New System.Drawing.Point(197, 90)
        Me.btnOK.Text = "OK"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbProductName, Me.lbVersion, Me.lbCompanyName, Me.btnOK})
        ' Enter clicks OK, which closes the form through btnOK_Click.
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(284, 125)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About " & My.Application.Info.ProductName
    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbProductName.Text = My.Application.Info.ProductName
        lbVersion.Text = "Version " & My.Application.Info.Version.ToString()
        lbCompanyName.Text = My.Application.Info.CompanyName
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
