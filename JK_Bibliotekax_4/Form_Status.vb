''' <summary>
''' The status window: the steps that Form_Status_Dodaj_Opis adds, and a close button that starts
''' disabled. A click on it hides the window, back to the form that showed it.
''' </summary>
Public Class Form_Status
    Inherits Form

    Public ListBox_Opis As New ListBox With {.Dock = DockStyle.Fill}
    Public WithEvents Button_Zamknij As New Button With {.Text = "Zamknij", .Dock = DockStyle.Bottom, .Enabled = False}

    Public Sub New()
        Text = "Status"
        Controls.Add(ListBox_Opis)
        Controls.Add(Button_Zamknij)
        Form_Status_Biezacy = Me
    End Sub

    Private Sub Button_Zamknij_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Zamknij.Click
        Hide()
    End Sub
End Class

Public Module Module_Form_Status
    ''' <summary>The status window that the steps go to: the one created last.</summary>
    Public Form_Status_Biezacy As Form_Status

    ''' <summary>
    ''' Adds a line and repaints at once, so each step is seen while the work runs. The callers
    ''' pass False as the second argument.
    ''' </summary>
    Public Sub Form_Status_Dodaj_Opis(ByVal Opis As String, ByVal Opcja As Boolean)
        Form_Status_Biezacy.ListBox_Opis.Items.Add(Opis)
        Form_Status_Biezacy.Refresh()
    End Sub
End Module
