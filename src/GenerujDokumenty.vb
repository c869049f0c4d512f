' Logs in to the application behind CDNBase with an operator, password and server read from the
' registry. It writes the new realization dates chosen in the Terminarz grid to bank events, and
' then logs out. Generuj_Dokumenty sets the order: reset the error flag, run
' LogowanieAutomatyczne, do the per-document work, then run Wylogowanie in a Finally block, so the
' lock and login are released even after an error. Login and Application are shared module state:
' the login sets them, Zmien_Daty uses Login and the logout clears both.
Imports JK_Bibliotekax_4.JK_Rejestry
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.Module_JK_Baza_Danych
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_Form_Status

Module GenerujDokumenty
    ''' <summary>
    ''' Set True by any skipped grid row or any caught exception; only Generuj_Dokumenty resets it,
    ''' at the start of each run.
    ''' </summary>
    Public GenerujDokumenty_BLAD As Boolean = False
    Public Login As CDNBase.ILogin
    Public Application As CDNBase.Application = Nothing

    Public Sub LogowanieAutomatyczne()
        Module_Form_Status.Form_Status_Dodaj_Opis("Logowanie do Opt!my...", False)
        Dim Nazwa_Operatora As String = Rejestr_Odczytaj("Nakladka_Operator", False)
        Dim Haslo As String = JK_Kr(Rejestr_Odczytaj("Nakladka_Haslo", False), False, "")
        ' The "CDN_" prefix is cut from the stored database name, so "CDN_Firma" becomes "Firma".
        Dim Serwer As String = Replace(Rejestr_Odczytaj("Serwer_Baza", False), "CDN_", "")
        Application = New CDNBase.ApplicationClass
        System.Environment.CurrentDirectory = JK_Bibliotekax_4.JK_Rejestry.Rejestr_Odczytaj_Sciezka_Optima()
        My.Computer.FileSystem.CurrentDirectory = JK_Bibliotekax_4.JK_Rejestry.Rejestr_Odczytaj_Sciezka_Optima
        Application.LockApp(513, 5000)
        Login = Application.Login(Nazwa_Operatora, Haslo, Serwer)
        Module_Form_Status.Form_Status_Dodaj_Opis("Logowanie do Opt!my poprawne.", False)
    End Sub

    Public Sub Wylogowanie()
        Module_Form_Status.Form_Status_Dodaj_Opis("Wylogowanie z Opt!my...", False)
        Login = Nothing
        ' Nothing when the login failed before the application object was made.
        If Not IsNothing(Application) Then Application.UnlockApp()
        Application = Nothing
        Module_Form_Status.Form_Status_Dodaj_Opis("Wylogowano z Opt!my.", False)
    End Sub

    Public Sub Zmien_Daty()
        Module_Form_Status.Form_Status_Dodaj_Opis("Otwieram sesję...", False)

        Dim sess As CDNBase.AdoSession
        Dim banki As OP_KASBOLib.Banki
        Dim zdarzeniakb As OP_KASBOLib.ZapisyKB
        Dim zdarzenie As OP_KASBOLib.IZdarzenieKB

        ' All edits go through this one session and reach the database only at the Save after the
        ' loop; an exception inside the loop skips that Save.
        sess = Login.CreateSession()
        banki = sess.CreateObject("CDN.Banki", Nothing)
        zdarzeniakb = sess.CreateObject("CDN.ZdarzeniaKB", Nothing)

        For Each row As DataGridViewRow In Form_Terminarz.DGV_Glowny.Rows
            ' The event is fetched for every row, skipped ones too, so the log can show its
            ' number: NumerPelny, or NumerObcy when NumerPelny is empty.
            zdarzenie = zdarzeniakb.Item("BZd_BZdID=" & row.Cells("Pozycje_ID").Value)
            If row.Cells("Pozycje_OK").Value = 1 Then
                Module_Form_Status.Form_Status_Dodaj_Opis("Zmieniam datę dokumentu : " & IIf(zdarzenie.NumerPelny = "", zdarzenie.NumerObcy, zdarzenie.NumerPelny), False)
                zdarzenie.DataReal = row.Cells("Pozycje_Realizacja_New").Value
            Else
                Module_Form_Status.Form_Status_Dodaj_Opis("Pominięto dokument : " & IIf(zdarzenie.NumerPelny = "", zdarzenie.NumerObcy, zdarzenie.NumerPelny), False)
                GenerujDokumenty_BLAD = True
            End If
        Next

        Module_Form_Status.Form_Status_Dodaj_Opis("Zapisuję do bazy...", False)
        sess.Save()
        Module_Form_Status.Form_Status_Dodaj_Opis("Zapisano do bazy.", False)
    End Sub

    Public Sub Generuj_Dokumenty(ByVal Dokument As String)
        GenerujDokumenty_BLAD = False
        Try
            LogowanieAutomatyczne()
            ' Only "Terminarz" has work here; any other name just logs in and out.
            Select Case Dokument
                Case "Terminarz"
                    Zmien_Daty()
            End Select
        Catch ex As Exception
            GenerujDokumenty_BLAD = True
            ' When an exception wraps another, the inner message is reported, since it names the
            ' underlying cause.
            If Not IsNothing(ex.InnerException) Then
                Module_Form_Status.Form_Status_Dodaj_Opis("Błąd: " & ex.InnerException.Message, False)
            Else
                Module_Form_Status.Form_Status_Dodaj_Opis("Błąd: " & ex.Message, False)
            End If
        Finally
            Wylogowanie()
        End Try
    End Sub


End Module
