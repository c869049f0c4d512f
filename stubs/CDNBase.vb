' Stand-in for the ERP's COM API, CDNBase: the host program's, which is not rebuilt here. Sign-in
' and the application lock are plain; Login opens the company database "CDN_" & company on the
' PostgreSQL server that the CDN_SERWER environment variable names (an Npgsql connection string).
Imports Npgsql

Namespace CDNBase
    Public Class Application
        Public Sub LockApp(ByVal Tryb As Integer, ByVal Czas As Integer)
        End Sub

        Public Sub UnlockApp()
        End Sub

        Public Function Login(ByVal Nazwa_Operatora As String, ByVal Haslo As String, ByVal Firma As String) As ILogin
            Dim Ustawienia As New NpgsqlConnectionStringBuilder(Environment.GetEnvironmentVariable("CDN_SERWER")) With {.Database = "CDN_" & Firma}
            Dim Polaczenie As New NpgsqlConnection(Ustawienia.ConnectionString)
            Polaczenie.Open()
            Return New ILogin With {.Polaczenie = Polaczenie}
        End Function
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class ILogin
        Friend Polaczenie As NpgsqlConnection

        Public Function CreateSession() As AdoSession
            Return New AdoSession With {.Polaczenie = Polaczenie}
        End Function
    End Class

    ''' <summary>Keeps the objects read in it, and writes their changes when saved.</summary>
    Public Class AdoSession
        Friend Polaczenie As NpgsqlConnection
        Friend Zdarzenia As New List(Of OP_KASBOLib.IZdarzenieKB)

        Public Function CreateObject(ByVal Nazwa As String, ByVal Parametr As Object) As Object
            Select Case Nazwa
                Case "CDN.Banki" : Return New OP_KASBOLib.Banki
                Case "CDN.ZdarzeniaKB" : Return New OP_KASBOLib.ZapisyKB With {.Sesja = Me}
            End Select
            Throw New ArgumentException("Nieznany obiekt: " & Nazwa)
        End Function

        ''' <summary>Writes the realization date of every changed bank event, in one transaction.</summary>
        Public Sub Save()
            Using Transakcja As NpgsqlTransaction = Polaczenie.BeginTransaction()
                For Each Zdarzenie In Zdarzenia.Where(Function(Z) Z.Zmienione)
                    Using Polecenie As New NpgsqlCommand("UPDATE CDN.BnkZdarzenia SET BZd_DataReal = @DataReal WHERE BZd_BZdID = @ID", Polaczenie, Transakcja)
                        Polecenie.Parameters.AddWithValue("DataReal", Zdarzenie.DataReal)
                        Polecenie.Parameters.AddWithValue("ID", Zdarzenie.ID)
                        Polecenie.ExecuteNonQuery()
                    End Using
                Next
                Transakcja.Commit()
            End Using
        End Sub
    End Class
End Namespace
