''' <summary>
''' Static help text. Its OK button is also the Cancel button, so Esc closes it.
''' </summary>
Public Class frmHowItWorks

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
