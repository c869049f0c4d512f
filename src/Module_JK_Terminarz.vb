' Fills the Terminarz grid with bank events from CDN.BnkZdarzenia that are marked under the GUID
' in Parameters, works out a new realization date for each row and shows a status icon per row.
' Wczytaj_Elementy loads the rows along with each client's PLATNOSC_TYDZIEN and PLATNOSC_MIESIAC
' attributes. Ustaw_Date then sets Pozycje_Realizacja_New and marks Pozycje_OK as 1 (apply) or -1
' (skip), and Podstaw_Obrazki turns that mark into an icon. GenerujDokumenty.Zmien_Daty later
' writes only the rows marked 1. Start_Programu must be False before Ustaw_Date or Podstaw_Obrazki
' do anything.
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_JK_Baza_Danych
Imports JK_Bibliotekax_4.JK_Rejestry
Imports JK_Bibliotekax_4.Module_Form_Status

Module Module_JK_Terminarz
    Public Parameters As String                                         'Parametry podawane wraz z aplikacją.
    Public Form_Status As New JK_Bibliotekax_4.Form_Status
    Public JK_Progres As New JK_Bibliotekax_4.JK_Progres
    ''' <summary>
    ''' Starts True; while it is True, Ustaw_Date and Podstaw_Obrazki return at once.
    ''' </summary>
    Public Start_Programu As Boolean = True
    Public Dostepne_Zamienniki As Boolean = True
    Public Dostepne_Stany As Boolean = True
    Public Biezacy_Towar As Integer = 0
    'Informacje dotyczące dokumentu potrzebne do raportu.
    Public Dok_Magazyn As String = "MAGAZYN"
    Public Dok_Kontrahent As String = "ADM"
    Public Dok_Numer As String = "FA/1/2010"
    Public Dok_DataOpe As Date = "2010-10-23"


    Public Sub Podstaw_Obrazki()
        If Start_Programu = True Then Exit Sub
        For Each row As DataGridViewRow In Form_Terminarz.DGV_Glowny.Rows
            ' Only a mark of exactly 1 gets the OK icon; an empty cell, -1 or any other value gets
            ' the close icon.
            If Not IsNothing(row.Cells("Pozycje_OK").Value) Then
                If row.Cells("Pozycje_OK").Value = 1 Then
                    row.Cells("Pozycje_ICO").Value = My.Resources.OK16x16
                Else
                    row.Cells("Pozycje_ICO").Value = My.Resources.ZAMKNIJ16x16
                End If
            Else
                row.Cells("Pozycje_ICO").Value = My.Resources.ZAMKNIJ16x16
            End If
        Next
    End Sub

    Public Sub Ustaw_Date()
        Dim D1 As Date
        Dim D2 As Date
        Dim D3 As Date
        If Start_Programu = True Then Exit Sub

        ' The four modes are tested one after another for each row, so a later checked mode would
        ' overwrite an earlier one's date and mark.
        For Each row As DataGridViewRow In Form_Terminarz.DGV_Glowny.Rows
            If Form_Terminarz.RadioButton_Na_Dzien_Tygodnia.Checked = True Then
                D1 = row.Cells("Pozycje_Termin").Value
                ' Starts the day after Pozycje_Termin, so a term already on the chosen weekday
                ' moves a full week. ComboBox1 text must equal a culture-formatted day name, case
                ' aside; a text that names no day of the week leaves the row skipped.
                row.Cells("Pozycje_OK").Value = -1
                ' Checks the seven days from Pozycje_Termin plus one to plus seven, which hold
                ' each weekday once.
                While D1 < row.Cells("Pozycje_Termin").Value.AddDays(7)
                    D1 = D1.AddDays(1)
                    If UCase(Format(D1, "dddd")) = UCase(Form_Terminarz.ComboBox1.Text) Then
                        row.Cells("Pozycje_Realizacja_New").Value = D1
                        row.Cells("Pozycje_OK").Value = 1
                        Exit While
                    End If
                End While
            End If
            If Form_Terminarz.RadioButton_Na_Dzien_Miesiaca.Checked = True Then
                D2 = row.Cells("Pozycje_Termin").Value
                ' Walks forward from the day after Pozycje_Termin to the first day whose day of
                ' the month equals NumericUpDown1. A term on the 28th with value 5 gives the 5th
                ' of the next month, and value 31 passes over months that have fewer days. The row
                ' is always marked 1.
                While True
                    D2 = D2.AddDays(1)
                    If D2.Day = Form_Terminarz.NumericUpDown1.Value Then
                        row.Cells("Pozycje_Realizacja_New").Value = D2
                        Exit While
                    End If
                End While
                row.Cells("Pozycje_OK").Value = 1
            End If
            If Form_Terminarz.RadioButton_Wg_Harmonogramu.Checked = True Then
                ' Stays -1, and so is skipped, when the client has neither schedule attribute, or
                ' only ones that name no day: a weekday outside 0-6, a day of the month outside 1-31.
                row.Cells("Pozycje_OK").Value = -1
                If Not IsNothing(row.Cells("Pozycje_Miesiac").Value) AndAlso row.Cells("Pozycje_Miesiac").Value >= 1 AndAlso row.Cells("Pozycje_Miesiac").Value <= 31 Then
                    D3 = row.Cells("Pozycje_Termin").Value
                    While True
                        D3 = D3.AddDays(1)
                        If D3.Day = row.Cells("Pozycje_Miesiac").Value Then
                            row.Cells("Pozycje_Realizacja_New").Value = D3
                            Exit While
                        End If
                    End While
                    row.Cells("Pozycje_OK").Value = 1
                End If
                ' Runs after the monthly block, so a client with both attributes ends up with the
                ' weekly date. The value is matched to DayOfWeek, where 0 is Sunday and 6 is
                ' Saturday: value 1 with a term on a Monday gives the Monday seven days later.
                If Not IsNothing(row.Cells("Pozycje_Tydzien").Value) AndAlso row.Cells("Pozycje_Tydzien").Value >= 0 AndAlso row.Cells("Pozycje_Tydzien").Value <= 6 Then
                    D3 = row.Cells("Pozycje_Termin").Value
                    While True
                        D3 = D3.AddDays(1)
                        If D3.DayOfWeek = row.Cells("Pozycje_Tydzien").Value Then
                            row.Cells("Pozycje_Realizacja_New").Value = D3
                            Exit While
                        End If
                    End While
                    row.Cells("Pozycje_OK").Value = 1
                End If
            End If
            If Form_Terminarz.RadioButton_Na_Dzien.Checked = True Then
                row.Cells("Pozycje_Realizacja_New").Value = Form_Terminarz.DateTimePicker1.Value
                ' The dates are compared as yyyy-MM-dd text, which orders like the dates and
                ' ignores the time. A chosen day earlier than the current Pozycje_Realizacja, not
                ' Pozycje_Termin, is marked -1; the same day or later is marked 1.
                If Format(row.Cells("Pozycje_Realizacja_New").Value, "yyyy-MM-dd") < Format(row.Cells("Pozycje_Realizacja").Value, "yyyy-MM-dd") Then
                    row.Cells("Pozycje_OK").Value = -1
                Else
                    row.Cells("Pozycje_OK").Value = 1
                End If
            End If
        Next
    End Sub

    Public Sub Wczytaj_Elementy()
        Dim Nr As Integer
        Dim Select1 As String: Dim From1 As String: Dim Where1 As String
        Dim Tab2 As DataTable
        Dim Select2 As String: Dim From2 As String: Dim Where2 As String
        ' Clearing first makes a reload replace the rows rather than add to them.
        Form_Terminarz.DGV_Glowny.Rows.Clear()
        ' JK_Przychod and JK_Rozchod split BZd_KwotaSys by BZd_Kierunek: with Kierunek -1 and
        ' KwotaSys 100, JK_Przychod is 0.00 and JK_Rozchod is 100. Any Kierunek other than 1 or -1
        ' gives 0.00 in both.
        Select1 = "* ,CASE CDN.BnkZdarzenia.BZd_Kierunek WHEN 1 THEN CDN.BnkZdarzenia.BZd_KwotaSys ELSE 0.00 END AS JK_Przychod , CASE CDN.BnkZdarzenia.BZd_Kierunek WHEN -1 THEN CDN.BnkZdarzenia.BZd_KwotaSys ELSE 0.00 END AS JK_Rozchod"
        From1 = "CDN.BnkZdarzenia INNER JOIN CDN.BnkRachunki ON CDN.BnkZdarzenia.BZd_BRaID = CDN.BnkRachunki.BRa_BRaID INNER JOIN CDN.PodmiotyView ON CDN.BnkZdarzenia.BZd_PodmiotID = CDN.PodmiotyView.Pod_PodId AND CDN.BnkZdarzenia.BZd_PodmiotTyp = CDN.PodmiotyView.Pod_PodmiotTyp INNER JOIN CDN.FormyPlatnosci ON CDN.BnkZdarzenia.BZd_FPlId = CDN.FormyPlatnosci.FPl_FPlId INNER JOIN CDN.RptZaznaczenia2 ON CDN.BnkZdarzenia.BZd_BZdID = CDN.RptZaznaczenia2.RpZ2_GIDNumer"
        ' Keeps events with BZd_Stan at most 1, whose BZd_KwotaRozSys differs from BZd_KwotaSys,
        ' whose payment form has FPl_Typ 2, and that are marked in RptZaznaczenia2 under the GUID
        ' in Parameters. Single quotes are doubled so the value stays inside its SQL string
        ' literal.
        Where1 = "(CDN.BnkZdarzenia.BZd_Stan <= 1) and CDN.BnkZdarzenia.BZd_KwotaRozSys<>CDN.BnkZdarzenia.BZd_KwotaSys and CDN.FormyPlatnosci.FPl_Typ=2 and CDN.RptZaznaczenia2.RpZ2_GUID='" & Replace(Parameters, "'", "''") & "'"

        For Each Regula_Zapis As DataRow In Module_JK_Tabele.Tabela_Select(Select1, From1, Where1, "", False, 0).Rows
            Nr = Form_Terminarz.DGV_Glowny.Rows.Add
            ' Each grid column takes the result column whose name equals its DataPropertyName,
            ' case aside; the first such match wins, and a grid column with no match stays empty.
            For Each col As DataGridViewColumn In Form_Terminarz.DGV_Glowny.Columns
                For Each col2 As DataColumn In Regula_Zapis.Table.Columns
                    If col.DataPropertyName.ToUpper = col2.ColumnName.ToUpper Then
                        Form_Terminarz.DGV_Glowny.Rows(Nr).Cells(col.Name).Value = Regula_Zapis.Item(col2.ColumnName)
                        Exit For
                    End If
                Next
            Next
        Next
        For Each row As DataGridViewRow In Form_Terminarz.DGV_Glowny.Rows
            Select2 = "CDN.KntAtrybuty.KnA_WartoscTxt, CDN.DefAtrybuty.DeA_Kod"
            From2 = "CDN.KntAtrybuty INNER JOIN CDN.PodmiotyView ON CDN.KntAtrybuty.KnA_PodmiotId = CDN.PodmiotyView.Pod_PodId AND CDN.KntAtrybuty.KnA_PodmiotTyp = CDN.PodmiotyView.Pod_PodmiotTyp INNER JOIN CDN.DefAtrybuty ON CDN.KntAtrybuty.KnA_DeAId = CDN.DefAtrybuty.DeA_DeAId"
            ' Appending "" turns an empty Pozycje_Podmiot cell into empty text before the quotes
            ' are doubled.
            Where2 = "(CDN.PodmiotyView.Pod_Kod = '" & Replace(row.Cells("Pozycje_Podmiot").Value & "", "'", "''") & "') AND (CDN.DefAtrybuty.DeA_Kod = 'PLATNOSC_TYDZIEN' OR CDN.DefAtrybuty.DeA_Kod = 'PLATNOSC_MIESIAC')"
            Tab2 = Module_JK_Tabele.Tabela_Select(Select2, From2, Where2, "", False, 0)
            ' Every attribute row is read, so a client with both attributes gets both. CInt fails
            ' on text that is not a number.
            For Each Atrybut As DataRow In Tab2.Rows
                If Atrybut("DeA_Kod") = "PLATNOSC_TYDZIEN" Then row.Cells("Pozycje_Tydzien").Value = CInt(Atrybut("KnA_WartoscTxt"))
                If Atrybut("DeA_Kod") = "PLATNOSC_MIESIAC" Then row.Cells("Pozycje_Miesiac").Value = CInt(Atrybut("KnA_WartoscTxt"))
            Next
        Next

        Koloruj_Cele()
    End Sub

    Public Sub Koloruj_Cele()
        Exit Sub
    End Sub


End Module
