Imports Npgsql

Public Module Module_JK_Baza_Danych
    ''' <summary>The company database that Ustal_Connection checked; Tabela_Select reads through it.</summary>
    Public Polaczenie As NpgsqlConnection

    ''' <summary>
    ''' Builds the connection from the registry (Serwer, Serwer_Port, Serwer_Baza, Serwer_Uzytkownik
    ''' and Serwer_Haslo, stored through JK_Kr) and opens it once. Forma.Tag tells whether it worked;
    ''' then the status bar names the server and the database. Pokaz_Blad tells a failure in a
    ''' message box.
    ''' </summary>
    Public Sub Ustal_Connection(ByVal Forma As Form_Pusta, ByVal Pokaz_Blad As Boolean)
        Try
            Dim Ustawienia As New NpgsqlConnectionStringBuilder With {
                .Host = Rejestr_Odczytaj("Serwer", False),
                .Port = Val(Rejestr_Odczytaj("Serwer_Port", False)),
                .Database = Rejestr_Odczytaj("Serwer_Baza", False),
                .Username = Rejestr_Odczytaj("Serwer_Uzytkownik", False),
                .Password = JK_Kr(Rejestr_Odczytaj("Serwer_Haslo", False), False, "")}
            Polaczenie = New NpgsqlConnection(Ustawienia.ConnectionString)
            Polaczenie.Open()
            Polaczenie.Close()
            Forma.JK_Status_Bar.Text = "Serwer: " & Ustawienia.Host & "   Baza: " & Ustawienia.Database
            Forma.Tag = True
        Catch ex As Exception
            Forma.Tag = False
            If Pokaz_Blad Then MsgBox("Brak połączenia z bazą danych: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Module
