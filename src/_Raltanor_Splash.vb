''' <summary>
''' Shown while MainForm binds its lists. The title is the one its owner, MainForm, carries.
''' </summary>
Public Class _Raltanor_Splash

    Private Sub Splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Owner IsNot Nothing Then lblTitle.Text = Me.Owner.Text
    End Sub
End Class
