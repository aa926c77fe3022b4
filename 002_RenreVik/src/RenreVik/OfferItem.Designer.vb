Namespace RenreVik
Partial Public Class OfferItem

    Inherits Control

    Private components As System.ComponentModel.IContainer

    Friend WithEvents tmrTimer As System.Windows.Forms.Timer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tmrTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()

        Me.tmrTimer.Interval = 5

        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
