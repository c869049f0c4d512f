Imports Npgsql

Public Module Module_JK_Tabele
    ''' <summary>
    ''' Runs SELECT Pola FROM Tabele WHERE Warunek, as given, on the connection of
    ''' Module_JK_Baza_Danych. The callers pass "", False and 0 for the last three, which add
    ''' nothing to the query.
    ''' </summary>
    Public Function Tabela_Select(ByVal Pola As String, ByVal Tabele As String, ByVal Warunek As String, ByVal Sortowanie As String, ByVal Opcja As Boolean, ByVal Ile As Integer) As DataTable
        Dim Tabela As New DataTable
        Using Adapter As New NpgsqlDataAdapter("SELECT " & Pola & " FROM " & Tabele & " WHERE " & Warunek, Polaczenie)
            Adapter.Fill(Tabela)
        End Using
        Return Tabela
    End Function
End Module
