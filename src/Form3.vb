''' <summary>
''' Dialog that shows its SS_Gorny strip on load and closes from either button; only
''' Button_WyslijPonownie sets DialogResult to Retry first, so a caller can tell a resend request
''' apart.
''' </summary>
Public Class Form3


  Sub New()

    'Wywołanie wymagane przez Projektanta.
    InitializeComponent()

  End Sub

  Private Sub Form3_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    SS_Gorny.Visible = True
  End Sub

  Private Sub Button_Zamknij_Click(sender As System.Object, e As System.EventArgs) Handles Button_Zamknij.Click
    Me.Close()

  End Sub

  Private Sub Button_WyslijPonownie_Click(sender As System.Object, e As System.EventArgs) Handles Button_WyslijPonownie.Click
    Me.DialogResult = Windows.Forms.DialogResult.Retry
    Me.Close()
  End Sub
End Class
