Public Class Fen_Apropos

    '---------------------------------------------------------------------
    Private Sub Fen_Apropos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Le nom et la version sont ceux de l'assembly du plug-in.
        Dim nom As Reflection.AssemblyName = GetType(Fen_Apropos).Assembly.GetName()
        Label_Nom.Text = nom.Name & vbCrLf & "Version " & nom.Version.ToString
    End Sub

End Class
