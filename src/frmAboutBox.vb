''' <summary>
''' Shows the product name, version and copyright of this program.
''' </summary>
Public Class frmAboutBox

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            Me.Text = "About " & .ProductName
            Me.lbProductName.Text = .ProductName
            Me.lbVersion.Text = "Version " & .Version.ToString()
            Me.lbCopyright.Text = .Copyright
        End With
    End Sub

End Class
