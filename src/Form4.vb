''' <summary>
''' Tools > View Characters (Stored On Floppy). Form1 fills ListBox2 with the export folder's
''' characters before showing it.
''' </summary>
Public Class Form4
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
