Partial Class Form1
    Inherits System.Windows.Forms.Form

    Sub CsharpWinNet_Code(ByVal Edit As Integer)
    End Sub
End Class
