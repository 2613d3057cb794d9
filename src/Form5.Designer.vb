Partial Class Form5
    Inherits Form4

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Form5
        '
        Me.Name = "Form5"
        Me.Text = "View Characters (Stored On USB Stick)"
        Me.ResumeLayout(False)

    End Sub

End Class
