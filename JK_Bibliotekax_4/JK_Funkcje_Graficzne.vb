Public Module JK_Funkcje_Graficzne
    ''' <summary>
    ''' Gives every button of the form, also inside containers, a flat look under the mouse, which
    ''' shows the border colour that the designer set in FlatAppearance.
    ''' </summary>
    Public Sub JK_Dodaj_Handler_MouseEnter_Leave(ByVal Kontener As Control)
        For Each Kontrolka As Control In Kontener.Controls
            If TypeOf Kontrolka Is Button Then
                AddHandler Kontrolka.MouseEnter, AddressOf Przycisk_MouseEnter
                AddHandler Kontrolka.MouseLeave, AddressOf Przycisk_MouseLeave
            End If
            JK_Dodaj_Handler_MouseEnter_Leave(Kontrolka)
        Next
    End Sub

    Private Sub Przycisk_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, Button).FlatStyle = FlatStyle.Flat
    End Sub

    Private Sub Przycisk_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, Button).FlatStyle = FlatStyle.Standard
    End Sub
End Module
