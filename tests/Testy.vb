Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports JK_Bibliotekax_4
Imports Microsoft.Win32

''' <summary>
''' The jobs through the program's own code, as it joins them: the Form_Terminarz default instance
''' on one UI thread in pl-PL, the library and the ERP stand-in, on the database that the test
''' command prepares. Each test starts from the rows that the constructor inserts, marked under the
''' GUID that the program takes from its command line.
''' </summary>
Public Class Testy
    Private Shared ReadOnly Kolejka As New BlockingCollection(Of Action)

    ''' <summary>
    ''' One background STA thread, made once for the whole class, runs every queued test body in
    ''' order, so the form's default instance and its controls are always touched from the same
    ''' single-threaded apartment thread that Windows Forms needs. The pl-PL culture makes Polish
    ''' day names such as the one set in the weekday test the ones the form reads. IsBackground lets
    ''' the test process exit while this thread still waits on the queue.
    ''' </summary>
    Shared Sub New()
        Dim Watek As New Thread(Sub()
                                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pl-PL")
                                    ' GetConsumingEnumerable blocks until Uruchom adds an action.
                                    ' The queue is never completed, so the loop lasts as long as
                                    ' the process, and Uruchom catches every exception so that
                                    ' none ends the thread.
                                    For Each Zadanie In Kolejka.GetConsumingEnumerable()
                                        Zadanie()
                                    Next
                                End Sub) With {.IsBackground = True}
        Watek.SetApartmentState(ApartmentState.STA)
        Watek.Start()
    End Sub

    ''' <summary>
    ''' The test framework builds a new instance for each test, so this runs before every test. It
    ''' deletes all fixture rows with ids of 100 and above, leaving lower ids untouched, and inserts
    ''' them again. Rows 104 to 106 are marked under the GUID, yet the list test expects them
    ''' absent. Row 107 is marked only under ab'c (the doubled quote escapes it), so it appears once
    ''' Parameters takes that value.
    ''' </summary>
    Public Sub New()
        Sql("DELETE FROM cdn.RptZaznaczenia2 WHERE RpZ2_GIDNumer >= 100; DELETE FROM cdn.BnkZdarzenia WHERE BZd_BZdID >= 100;
             DELETE FROM cdn.PodmiotyView WHERE Pod_PodId >= 100; DELETE FROM cdn.KntAtrybuty WHERE KnA_PodmiotId >= 100;
             INSERT INTO cdn.PodmiotyView VALUES (101, 1, 'TYDZ', 'Środa'), (102, 1, 'MIES', 'Dwudziesty'), (103, 1, 'BRAK', 'Bez atrybutu'), (104, 1, 'ZLE', 'Złe atrybuty');
             INSERT INTO cdn.KntAtrybuty VALUES (101, 1, 1, '3'), (102, 1, 2, '20'), (104, 1, 1, '7'), (104, 1, 2, '32');
             INSERT INTO cdn.BnkZdarzenia VALUES
               (101, 1, 101, 1, 2, 0, 1, 100.00, 0, 'FS/101', '', '2026-12-01', '2026-12-01'),
               (102, 1, 102, 1, 2, 1, -1, 200.00, 50.00, 'FZ/102', '', '2026-12-05', '2026-12-05'),
               (103, 1, 103, 1, 2, 0, -1, 300.00, 0, '', 'OBCY/103', '2026-12-10', '2026-12-12'),
               (104, 1, 101, 1, 2, 2, 1, 400.00, 0, 'FS/104', '', '2026-12-01', '2026-12-01'),
               (105, 1, 101, 1, 2, 0, 1, 500.00, 500.00, 'FS/105', '', '2026-12-01', '2026-12-01'),
               (106, 1, 101, 1, 1, 0, 1, 600.00, 0, 'FS/106', '', '2026-12-01', '2026-12-01'),
               (107, 1, 101, 1, 2, 0, 1, 700.00, 0, 'FS/107', '', '2026-12-01', '2026-12-01'),
               (109, 1, 104, 1, 2, 0, 1, 900.00, 0, 'FS/109', '', '2026-12-01', '2026-12-01');
             INSERT INTO cdn.RptZaznaczenia2 SELECT @GUID, generate_series(101, 106);
             INSERT INTO cdn.RptZaznaczenia2 VALUES (@GUID, 109);
             INSERT INTO cdn.RptZaznaczenia2 VALUES ('ab''c', 107);")
    End Sub

    Private Shared Function Sql(ByVal Polecenie As String) As Object
        Using Polaczenie As New NpgsqlConnection(Environment.GetEnvironmentVariable("CDN_SERWER") & ";Database=CDN_Firma")
            Polaczenie.Open()
            Dim Komenda As New NpgsqlCommand(Polecenie, Polaczenie)
            Komenda.Parameters.AddWithValue("GUID", Command())
            Return Komenda.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Starts the program's window on the UI thread as a new process would, runs the test on it,
    ''' then closes it.
    ''' </summary>
    Private Shared Sub Uruchom(ByVal Test As Action(Of Form_Terminarz))
        ' Captured on the UI thread and rethrown here with its original stack, so an assertion
        ' failure inside the form reports on the test thread.
        Dim Blad As ExceptionDispatchInfo = Nothing
        Using Koniec As New ManualResetEventSlim
            Kolejka.Add(Sub()
                            Try
                                ' Set before Show because Show runs the form's load on this same
                                ' thread, within this call.
                                Module_JK_Terminarz.Start_Programu = True
                                JK_Terminarz.My.Forms.Form_Terminarz.Show()
                                Test(JK_Terminarz.My.Forms.Form_Terminarz)
                            Catch ex As Exception
                                Blad = ExceptionDispatchInfo.Capture(ex)
                            Finally
                                ' Assigning Nothing to a My.Forms default instance disposes it, so
                                ' the next test's access creates a new form with fresh state.
                                JK_Terminarz.My.Forms.Form_Terminarz = Nothing
                                Koniec.Set()
                            End Try
                        End Sub)
            ' Returns only after the Finally block has run, so the form is gone before the next
            ' test queues.
            Koniec.Wait()
        End Using
        If Blad IsNot Nothing Then Blad.Throw()
    End Sub

    ''' <summary>
    ''' Writes the value, runs the test body synchronously, and writes back the earlier reading even
    ''' when the body throws.
    ''' </summary>
    Private Shared Sub Z_Ustawieniem(ByVal Nazwa As String, ByVal Wartosc As String, ByVal Test As Action)
        Dim Poprzednia As String = Rejestr_Odczytaj(Nazwa, False)
        Registry.SetValue(Klucz_Rejestru, Nazwa, Wartosc)
        Try
            Test()
        Finally
            Registry.SetValue(Klucz_Rejestru, Nazwa, Poprzednia)
        End Try
    End Sub

    Private Shared Function Wiersz(ByVal F As Form_Terminarz, ByVal ID As Integer) As DataGridViewRow
        ' Single throws when no row or more than one row carries the ID, so each lookup also
        ' checks that the ID is unique in the grid.
        Return F.DGV_Glowny.Rows.Cast(Of DataGridViewRow).Single(Function(R) R.Cells("Pozycje_ID").Value = ID)
    End Function

    Private Shared Function Lista(ByVal F As Form_Terminarz) As Integer()
        ' Sorted, so the comparison does not depend on the grid's row order.
        Return F.DGV_Glowny.Rows.Cast(Of DataGridViewRow).Select(Function(R) CInt(R.Cells("Pozycje_ID").Value)).OrderBy(Function(ID) ID).ToArray()
    End Function

    ''' <summary>The row's new date, whether it is saved (1) or skipped (-1), and its icon.</summary>
    Private Shared Sub Sprawdz(ByVal F As Form_Terminarz, ByVal ID As Integer, ByVal Data As Date, ByVal OK As Integer)
        Dim R As DataGridViewRow = Wiersz(F, ID)
        Assert.Equal(Data, R.Cells("Pozycje_Realizacja_New").Value)
        Assert.Equal(OK, R.Cells("Pozycje_OK").Value)
        ' My.Resources builds a new Bitmap on each access, so the icons cannot be compared as
        ' objects. Only the pixel at (8, 8) is compared, which assumes the two icons differ there.
        Assert.Equal(If(OK = 1, JK_Terminarz.My.Resources.OK16x16, JK_Terminarz.My.Resources.ZAMKNIJ16x16).GetPixel(8, 8), CType(R.Cells("Pozycje_ICO").Value, Bitmap).GetPixel(8, 8))
    End Sub

    <Fact>
    Public Sub Start_Z_Zaznaczeniem_Otwiera_Okno_Po_Sprawdzeniu_Polaczenia()
        Uruchom(Sub(F)
                    Assert.Equal(True, F.Tag)
                    Assert.StartsWith("Terminarz [ver.", F.Text)
                    Assert.True(F.JK_Status_Bar.Visible)
                    ' Both parts come from the registry values the test command prepares, through
                    ' Ustal_Connection, which also sets Tag to True.
                    Assert.Equal("Serwer: 127.0.0.1   Baza: CDN_Firma", F.JK_Status_Bar.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub Brak_Polaczenia_Z_Baza_Daje_Tag_False()
        ' Val("1") gives port 1, so Open fails and Tag becomes False. False as the second argument
        ' keeps a message box from blocking the run. This test runs on the test thread with a
        ' plain Form_Pusta, not through Uruchom.
        Z_Ustawieniem("Serwer_Port", "1", Sub()
                                             Dim Forma As New Form_Pusta
                                             Ustal_Connection(Forma, False)
                                             Assert.Equal(False, Forma.Tag)
                                         End Sub)
    End Sub

    <Fact>
    Public Sub Lista_Ma_Zaznaczone_Niezaplacone_Przelewy_Z_Atrybutami()
        Uruchom(Sub(F)
                    Assert.Equal({101, 102, 103, 109}, Lista(F))
                    Dim R As DataGridViewRow = Wiersz(F, 101)
                    Assert.Equal({"FS/101", "BANK", "TYDZ", "Środa"}, {R.Cells("Pozycje_Nr_Dok").Value, R.Cells("Pozycje_Rejestr").Value, R.Cells("Pozycje_Podmiot").Value, R.Cells("Pozycje_Nazwa").Value})
                    Assert.Equal(New Date(2026, 12, 1), R.Cells("Pozycje_Termin").Value)
                    Assert.Equal(New Date(2026, 12, 12), Wiersz(F, 103).Cells("Pozycje_Realizacja").Value)
                    ' Row 101 carries 1 and row 102 carries -1 in the seventh inserted value, and
                    ' their amounts land in opposite columns.
                    Assert.Equal({100D, 0D, 0D, 200D}, {R.Cells("Pozycje_Przychod").Value, R.Cells("Pozycje_Rozchod").Value, Wiersz(F, 102).Cells("Pozycje_Przychod").Value, Wiersz(F, 102).Cells("Pozycje_Rozchod").Value})
                    ' Client 101's attribute row with 1 in its third value holds '3', which
                    ' surfaces as the week column. Client 102's row with 2 holds '20', which
                    ' surfaces as the month column.
                    Assert.Equal({3, Nothing}, {R.Cells("Pozycje_Tydzien").Value, R.Cells("Pozycje_Miesiac").Value})
                    Assert.Equal({Nothing, 20}, {Wiersz(F, 102).Cells("Pozycje_Tydzien").Value, Wiersz(F, 102).Cells("Pozycje_Miesiac").Value})
                    Assert.Equal({Nothing, Nothing}, {Wiersz(F, 103).Cells("Pozycje_Tydzien").Value, Wiersz(F, 103).Cells("Pozycje_Miesiac").Value})
                End Sub)
    End Sub

    <Fact>
    Public Sub Wg_Harmonogramu_Daje_Dzien_Klienta_I_Pomija_Klienta_Bez_Atrybutu()
        Uruchom(Sub(F)
                    ' Row 101 is due on a Tuesday and moves to the next day, the Wednesday, which
                    ' matches week value 3 with Monday counted as 1. Row 102 moves to day 20 of
                    ' its due month. Rows 103 and 109 keep their realization dates and are
                    ' skipped.
                    Sprawdz(F, 101, New Date(2026, 12, 2), 1)
                    Sprawdz(F, 102, New Date(2026, 12, 20), 1)
                    Sprawdz(F, 103, New Date(2026, 12, 12), -1)
                    Sprawdz(F, 109, New Date(2026, 12, 1), -1)
                End Sub)
    End Sub

    <Fact>
    Public Sub Na_Dzien_Tygodnia_Daje_Nastepny_Wybrany_Dzien_Po_Terminie()
        Uruchom(Sub(F)
                    F.RadioButton_Na_Dzien_Tygodnia.Checked = True
                    F.ComboBox1.Text = "pią"
                    ' A partial day name gives no date, so the row is marked -1.
                    Assert.Equal(-1, Wiersz(F, 101).Cells("Pozycje_OK").Value)
                    F.ComboBox1.Text = "piątek"
                    Sprawdz(F, 101, New Date(2026, 12, 4), 1)
                    ' Row 103 is due on a Thursday, so the next Friday falls one day after its due
                    ' date, even though that is before its realization date.
                    Sprawdz(F, 103, New Date(2026, 12, 11), 1)
                End Sub)
    End Sub

    <Fact>
    Public Sub Na_Dzien_Miesiaca_Daje_Nastepny_Taki_Dzien_Po_Terminie()
        Uruchom(Sub(F)
                    F.RadioButton_Na_Dzien_Miesiaca.Checked = True
                    F.NumericUpDown1.Value = 10
                    Sprawdz(F, 101, New Date(2026, 12, 10), 1)
                    ' The next day 10 must come strictly after the due date, so a row due on the
                    ' 10th rolls into the next month and year.
                    Sprawdz(F, 103, New Date(2027, 1, 10), 1)
                End Sub)
    End Sub

    <Fact>
    Public Sub Na_Okreslony_Dzien_Odrzuca_Date_Przed_Data_Realizacji()
        Uruchom(Sub(F)
                    F.RadioButton_Na_Dzien.Checked = True
                    F.DateTimePicker1.Value = New Date(2026, 12, 11)
                    Sprawdz(F, 101, New Date(2026, 12, 11), 1)
                    ' The chosen day falls before row 103's realization date, so that row is
                    ' skipped while row 101 is accepted.
                    Sprawdz(F, 103, New Date(2026, 12, 11), -1)
                End Sub)
    End Sub

    <Fact>
    Public Sub Odswiez_Wczytuje_Liste_Na_Nowo()
        Uruchom(Sub(F)
                    ' Row 108 is added after the form has loaded, so it appears only if the
                    ' refresh queries the database again.
                    Sql("INSERT INTO cdn.BnkZdarzenia SELECT 108, 1, 101, 1, 2, 0, 1, 1, 0, 'FS/108', '', '2026-12-01', '2026-12-01';
                         INSERT INTO cdn.RptZaznaczenia2 VALUES (@GUID, 108)")
                    F.Button_Odswiez.PerformClick()
                    Assert.Equal({101, 102, 103, 108, 109}, Lista(F))
                    Module_JK_Terminarz.Parameters = "ab'c"
                    F.Button_Odswiez.PerformClick()
                    Assert.Equal({107}, Lista(F))
                End Sub)
    End Sub

    <Fact>
    Public Sub Zapis_Zmienia_Daty_Wierszy_OK_A_Pominiete_Oznaczaja_Blad()
        Uruchom(Sub(F)
                    GenerujDokumenty.Generuj_Dokumenty("Terminarz")
                    ' Skipped rows set the error flag but do not stop the save. Rows 101 and 102
                    ' are written, and row 103 keeps its old date.
                    Assert.True(GenerujDokumenty.GenerujDokumenty_BLAD)
                    Assert.Equal("2026-12-02 2026-12-20 2026-12-12", Sql("SELECT string_agg(BZd_DataReal::text, ' ' ORDER BY BZd_BZdID) FROM cdn.BnkZdarzenia WHERE BZd_BZdID IN (101, 102, 103)"))
                    Dim Opis As ListBox.ObjectCollection = Module_JK_Terminarz.Form_Status.ListBox_Opis.Items
                    Assert.Contains("Zmieniam datę dokumentu : FS/101", Opis.Cast(Of String))
                    Assert.Contains("Pominięto dokument : OBCY/103", Opis.Cast(Of String))

                    F.RadioButton_Na_Dzien_Miesiaca.Checked = True
                    GenerujDokumenty.Generuj_Dokumenty("Terminarz")
                    ' In the month mode, with the day control left at its starting value, no row
                    ' is skipped, and row 103 lands on the first day of the next month.
                    Assert.False(GenerujDokumenty.GenerujDokumenty_BLAD)
                    Assert.Equal("2027-01-01", Sql("SELECT BZd_DataReal::text FROM cdn.BnkZdarzenia WHERE BZd_BZdID = 103"))
                End Sub)
    End Sub

    <Fact>
    Public Sub Nieudane_Logowanie_Do_ERP_Wlacza_Zamknij_W_Oknie_Statusu()
        Uruchom(Sub(F)
                    ' The changed setting is live only during the synchronous click, which makes
                    ' the save fail. The error line is expected third from the end of the status
                    ' list.
                    Z_Ustawieniem("Serwer_Baza", "CDN_Brak", Sub() F.Button_Zapisz.PerformClick())
                    Dim Status As JK_Bibliotekax_4.Form_Status = Module_JK_Terminarz.Form_Status
                    Assert.StartsWith("Błąd: ", Status.ListBox_Opis.Items(Status.ListBox_Opis.Items.Count - 3))
                    Assert.True(Status.Visible And Status.Button_Zamknij.Enabled)
                    Status.Button_Zamknij.PerformClick()
                    Assert.False(Status.Visible)
                    ' A second failure, on the reopened status window that the same instance
                    ' holds.
                    Z_Ustawieniem("Nakladka_Haslo", "x", Sub() F.Button_Zapisz.PerformClick())
                    Assert.StartsWith("Błąd: ", Status.ListBox_Opis.Items(Status.ListBox_Opis.Items.Count - 3))
                End Sub)
    End Sub

    <Fact>
    Public Sub Przyciski_Maja_Obramowanie_Pod_Myszka_I_Podpowiedzi()
        Uruchom(Sub(F)
                    ' Calls the protected OnMouseEnter and OnMouseLeave through reflection, which
                    ' raises the events without a real mouse.
                    Dim Mysz = Function(Zdarzenie As String) GetType(Control).GetMethod(Zdarzenie, BindingFlags.NonPublic Or BindingFlags.Instance)
                    Mysz("OnMouseEnter").Invoke(F.Button_Zapisz, {EventArgs.Empty})
                    Assert.Equal(FlatStyle.Flat, F.Button_Zapisz.FlatStyle)
                    Mysz("OnMouseLeave").Invoke(F.Button_Zapisz, {EventArgs.Empty})
                    Assert.Equal(FlatStyle.Standard, F.Button_Zapisz.FlatStyle)
                    Assert.Equal({"Zapisz i zamknij", "Odśwież formatkę"}, {F.ToolTip1.GetToolTip(F.Button_Zapisz), F.ToolTip1.GetToolTip(F.Button_Odswiez)})
                End Sub)
    End Sub

    <Fact>
    Public Sub JK_Kr_Oddaje_Zapisane_Haslo_Kluczem_Ktorym_Je_Zapisano()
        ' The IV is derived from the same key stream as the AES key, so a given key and text
        ' always encrypt to the same Base64. That is why a different key must give a different
        ' result.
        Dim Zapisane As String = JK_Kr("Tajne hasło;", True, "")
        Assert.NotEqual("Tajne hasło;", Zapisane)
        Assert.Equal("Tajne hasło;", JK_Kr(Zapisane, False, ""))
        Assert.NotEqual(Zapisane, JK_Kr("Tajne hasło;", True, "inny klucz"))
    End Sub
End Class
