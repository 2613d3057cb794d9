''' <summary>
''' Tools > View Characters (Stored On USB Stick). The same list as Form4, under its own title.
''' </summary>
Public Class Form5
    Inherits Form4

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
