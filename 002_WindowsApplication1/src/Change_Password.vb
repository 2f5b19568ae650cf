''' <summary>
''' Button1 clicks run ELVITRO840_Form1.Change_Password_Function, storing its Boolean result in
''' public Pass_changed.
''' </summary>
Public Class Change_Password
    Public Pass_changed As Boolean
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Pass_changed = ELVITRO840_Form1.Change_Password_Function()
    End Sub
End Class
