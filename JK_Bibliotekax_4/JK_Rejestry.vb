Imports Microsoft.Win32

''' <summary>The add-ons' settings, kept under one key of the current user's registry.</summary>
Public Module JK_Rejestry
    Public Const Klucz_Rejestru As String = "HKEY_CURRENT_USER\Software\JK"

    ''' <summary>A string value of the key; a missing value reads as "". The callers pass False.</summary>
    Public Function Rejestr_Odczytaj(ByVal Nazwa As String, ByVal Opcja As Boolean) As String
        Return Registry.GetValue(Klucz_Rejestru, Nazwa, "") & ""
    End Function

    ''' <summary>The ERP's install folder.</summary>
    Public Function Rejestr_Odczytaj_Sciezka_Optima() As String
        Return Rejestr_Odczytaj("Sciezka_Optima", False)
    End Function
End Module
