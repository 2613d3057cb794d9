''' <summary>
''' Reference > The Best Diablo II Websites: the pages that Form1's Reference menu names, each
''' opened by a click on its address.
''' </summary>
Public Class Form3
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click, Label2.Click
        Process.Start(CType(sender, System.Windows.Forms.Label).Text)
    End Sub

End Class
