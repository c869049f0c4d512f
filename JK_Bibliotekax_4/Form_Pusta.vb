''' <summary>
''' The base form of the add-ons: an options control that a derived designer places, and a status
''' bar that stays hidden until the derived form shows it.
''' </summary>
Public Class Form_Pusta
    Inherits Form

    Public _Form_Opcje As New Panel With {.Size = New Size(0, 0)}
    Public JK_Status_Bar As New StatusBar With {.Visible = False}

    Public Sub New()
        Controls.Add(_Form_Opcje)
        Controls.Add(JK_Status_Bar)
    End Sub
End Class
