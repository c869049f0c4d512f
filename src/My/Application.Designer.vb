Namespace My
    ' The start: MyType WindowsForms runs this application, whose main form is Form_Terminarz.
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.JK_Terminarz.Form_Terminarz
        End Sub
    End Class
End Namespace
