' Stand-in for the ERP's COM API, OP_KASBOLib: the bank events of a CDNBase.AdoSession, read from
' and written to CDN.BnkZdarzenia of its company database.
Imports Npgsql

Namespace OP_KASBOLib
    Public Class Banki
    End Class

    Public Class ZapisyKB
        Friend Sesja As CDNBase.AdoSession

        ''' <summary>The bank event that Filtr, a condition on CDN.BnkZdarzenia, names.</summary>
        Public Function Item(ByVal Filtr As String) As IZdarzenieKB
            Using Polecenie As New NpgsqlCommand("SELECT BZd_BZdID, BZd_Numer, BZd_NumerObcy, BZd_DataReal FROM CDN.BnkZdarzenia WHERE " & Filtr, Sesja.Polaczenie)
                Using Czytnik As NpgsqlDataReader = Polecenie.ExecuteReader()
                    If Not Czytnik.Read() Then Throw New ArgumentException("Brak zdarzenia: " & Filtr)
                    Dim Zdarzenie As New IZdarzenieKB With {.ID = Czytnik(0), .NumerPelny = Czytnik(1) & "", .NumerObcy = Czytnik(2) & "", .Data = Czytnik(3)}
                    Sesja.Zdarzenia.Add(Zdarzenie)
                    Return Zdarzenie
                End Using
            End Using
        End Function
    End Class

    Public Class IZdarzenieKB
        Friend ID As Integer
        Friend Data As Date
        Friend Zmienione As Boolean
        Public NumerPelny As String
        Public NumerObcy As String

        ''' <summary>The realization date; setting it marks the event for the session's Save.</summary>
        Public Property DataReal As Date
            Get
                Return Data
            End Get
            Set(ByVal value As Date)
                Data = value
                Zmienione = True
            End Set
        End Property
    End Class
End Namespace
