' Builds a grid of documents with their register, payment term, realization date, counterparty and
' income and expense amounts, and lets the user choose one of four ways a new realization date is
' set before passing everything to document generation. The constructor sets up the connection
' first and ends the application if the form's Tag is False afterwards. Load defines the columns,
' fills the grid through Wczytaj_Elementy and then selects the schedule option. Every option
' handler ends with the same pair of calls, Ustaw_Date then Podstaw_Obrazki, so the date is set
' before the images are refreshed. Saving ends the application on success and otherwise leaves the
' status form open.
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne

Public Class Form_Terminarz
#Region "Ładowanie formatki."

    Private Sub JK_Terminarz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Terminarz [ver." & My.Application.Info.Version.ToString & "]"

        ' Command() returns the command-line arguments after the program name as one string, and
        ' that string is kept in Parameters.
        Parameters = Command()

        ' Assigning Now normally changes the value, which raises ValueChanged and runs Ustaw_Date
        ' and Podstaw_Obrazki before the grid has any columns.
        DateTimePicker1.Value = Now

        With DGV_Glowny
            ' With auto-generation off, only the columns defined below appear, and each one is
            ' filled from the data field named by its DataPropertyName.
            .AutoGenerateColumns = False
            .Columns.Clear()

            ' Image column kept frozen at index 0, so it stays visible while the other columns
            ' scroll horizontally.
            Dim Kol_img As New DataGridViewImageColumn
            With Kol_img
                .Name = "Pozycje_ICO"
                .HeaderText = " "
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                .Frozen = True
                .Visible = True
                .ReadOnly = True
                .DefaultCellStyle = DGV_Glowny.DefaultCellStyle
            End With
            .Columns.Add(Kol_img)

            .Columns.Add("Pozycje_ID", "ID")
            .Columns("Pozycje_ID").Visible = False
            .Columns("Pozycje_ID").DataPropertyName = "BZd_BZdID"

            ' The OK, weekday and month-day columns are hidden and have no DataPropertyName, so
            ' bound data never fills them.
            .Columns.Add("Pozycje_OK", "OK")
            .Columns("Pozycje_OK").Visible = False

            .Columns.Add("Pozycje_Tydzien", "Dzien_Tygodnia")
            .Columns("Pozycje_Tydzien").Visible = False

            .Columns.Add("Pozycje_Miesiac", "Dzien_Miesiaca")
            .Columns("Pozycje_Miesiac").Visible = False

            .Columns.Add("Pozycje_Nr_Dok", "Dokument")
            .Columns("Pozycje_Nr_Dok").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomLeft
            .Columns("Pozycje_Nr_Dok").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .Columns("Pozycje_Nr_Dok").DataPropertyName = "BZd_Numer"

            .Columns.Add("Pozycje_Rejestr", "Rejestr")
            .Columns("Pozycje_Rejestr").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Pozycje_Rejestr").DataPropertyName = "BRa_Symbol"
            .Columns("Pozycje_Rejestr").Resizable = DataGridViewTriState.False
            .Columns("Pozycje_Rejestr").Width = 50

            .Columns.Add("Pozycje_Termin", "Termin płatności")
            .Columns("Pozycje_Termin").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Pozycje_Termin").Resizable = DataGridViewTriState.False
            .Columns("Pozycje_Termin").Width = 80
            .Columns("Pozycje_Termin").DataPropertyName = "BZd_Termin"
            .Columns("Pozycje_Termin").DefaultCellStyle.Format = "yyyy-MM-dd"

            .Columns.Add("Pozycje_Realizacja", "Data realizacji")
            .Columns("Pozycje_Realizacja").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Pozycje_Realizacja").Resizable = DataGridViewTriState.False
            .Columns("Pozycje_Realizacja").Width = 80
            .Columns("Pozycje_Realizacja").DataPropertyName = "BZd_DataReal"
            .Columns("Pozycje_Realizacja").DefaultCellStyle.Format = "yyyy-MM-dd"

            ' This column binds to the same BZd_DataReal field as Pozycje_Realizacja, so it starts
            ' out equal to the current realization date and is marked by its light blue
            ' background.
            .Columns.Add("Pozycje_Realizacja_New", "Nowa data realizacji")
            .Columns("Pozycje_Realizacja_New").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Pozycje_Realizacja_New").Resizable = DataGridViewTriState.False
            .Columns("Pozycje_Realizacja_New").Width = 80
            .Columns("Pozycje_Realizacja_New").DataPropertyName = "BZd_DataReal"
            .Columns("Pozycje_Realizacja_New").DefaultCellStyle.BackColor = Color.LightBlue
            .Columns("Pozycje_Realizacja_New").DefaultCellStyle.Format = "yyyy-MM-dd"

            .Columns.Add("Pozycje_Podmiot", "Podmiot")
            .Columns("Pozycje_Podmiot").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Pozycje_Podmiot").DataPropertyName = "Pod_Kod"

            .Columns.Add("Pozycje_Nazwa", "Nazwa")
            .Columns("Pozycje_Nazwa").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Pozycje_Nazwa").DataPropertyName = "Pod_Nazwa1"

            .Columns.Add("Pozycje_Przychod", "Przychód")
            .Columns("Pozycje_Przychod").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Pozycje_Przychod").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .Columns("Pozycje_Przychod").DataPropertyName = "JK_Przychod"
            ' The format always prints two decimals and at least one integer digit.
            .Columns("Pozycje_Przychod").DefaultCellStyle.Format = "## ### ##0.00"


            .Columns.Add("Pozycje_Rozchod", "Rozchód")
            .Columns("Pozycje_Rozchod").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Pozycje_Rozchod").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .Columns("Pozycje_Rozchod").DataPropertyName = "JK_Rozchod"
            .Columns("Pozycje_Rozchod").DefaultCellStyle.Format = "## ### ##0.00"

        End With

        Wczytaj_Elementy()

        DGV_Glowny.Refresh()
        TableLayoutPanel1.Refresh()

        ' Start_Programu is cleared only after the grid has been built, loaded and refreshed.
        Start_Programu = False

        Podstaw_Obrazki()

        DGV_Glowny.ClearSelection()

        ' This raises CheckedChanged only if the option was not already checked, in which case all
        ' three inputs are disabled and the date and images are set again.
        RadioButton_Wg_Harmonogramu.Checked = True

    End Sub

#End Region

#Region "Button_Zamknij"
    ''' <summary>
    ''' End stops the whole application at once, without raising the forms' closing events.
    ''' </summary>
    Private Sub Button_Zamknij_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub
#End Region

#Region "Klonowanie wierszy DGV"
    'Duplicate a DataGridViewRow with values
    Private Function CloneDataGridViewRowWithValues(ByVal row As DataGridViewRow, ByVal grid As DataGridView) As DataGridViewRow
        ' A cloned row copies the cells' settings but not their values, so the values are copied
        ' in a separate loop.
        Dim wiersz As DataGridViewRow = CType(row.Clone(), DataGridViewRow)
        ' The loop starts at 1, so cell 0, the image column, keeps no copied value.
        For x As Integer = 1 To row.Cells.Count - 1
            wiersz.Cells(x).Value = row.Cells(x).Value
        Next
        Return wiersz
    End Function
#End Region

#Region "New"
    Public Sub New()

        ' Dodanie kodu.
        InitializeComponent()

        ' Mouse enter and leave handlers are attached to this form before the connection is set
        ' up.
        JK_Dodaj_Handler_MouseEnter_Leave(Me)

        JK_Status_Bar.Visible = True

        ' Tag is compared to False right after Ustal_Connection(Me, True) runs, and a False value
        ' ends the application before the form is shown.
        Ustal_Connection(Me, True)

        If Me.Tag = False Then
            End
        End If

    End Sub
#End Region

#Region "Button_Odswiez_Click"
    Private Sub Button_Odswiez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Odswiez.Click

        ' Rows are removed first so that Wczytaj_Elementy starts from an empty grid instead of
        ' adding to the old rows.
        DGV_Glowny.Rows.Clear()

        Wczytaj_Elementy()
        Podstaw_Obrazki()

        DGV_Glowny.Refresh()
        DGV_Glowny.ClearSelection()

        ' Biezacy_Towar is reset to 0 after every reload.
        Biezacy_Towar = 0

    End Sub
#End Region

#Region "Button_Zapisz_Click"
    Private Sub Button_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Zapisz.Click


        ' The status form is shown before generation starts, so it is visible for the whole run.
        Form_Status.Show()

        GenerujDokumenty.Generuj_Dokumenty("Terminarz")

        ' On error the application stays open and the status form's close button is enabled; on
        ' success End closes the program with no further prompt.
        If GenerujDokumenty.GenerujDokumenty_BLAD Then
            Form_Status.Button_Zamknij.Enabled = True
        Else
            ' Zaktualizowano dokumenty. Zamknij program.
            End
        End If

    End Sub

#End Region

#Region "Zdarzenia dla opcji terminarza"

    ''' <summary>
    ''' CheckedChanged fires on both the option being unchecked and the option being checked, and
    ''' the Checked test lets only the newly selected option run. Each option enables at most one
    ''' input: the combo box for a weekday, the number box for a day of the month, the date picker
    ''' for a fixed day, or none for the schedule.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Na_Dzien_Tygodnia.CheckedChanged

        If RadioButton_Na_Dzien_Tygodnia.Checked Then
            ComboBox1.Enabled = True
            NumericUpDown1.Enabled = False
            DateTimePicker1.Enabled = False
            Ustaw_Date()
            Podstaw_Obrazki()
        End If

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Na_Dzien_Miesiaca.CheckedChanged

        If RadioButton_Na_Dzien_Miesiaca.Checked Then
            ComboBox1.Enabled = False
            NumericUpDown1.Enabled = True
            DateTimePicker1.Enabled = False
            Ustaw_Date()
            Podstaw_Obrazki()
        End If

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Wg_Harmonogramu.CheckedChanged

        If RadioButton_Wg_Harmonogramu.Checked Then
            ComboBox1.Enabled = False
            NumericUpDown1.Enabled = False
            DateTimePicker1.Enabled = False
            Ustaw_Date()
            Podstaw_Obrazki()
        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Na_Dzien.CheckedChanged

        If RadioButton_Na_Dzien.Checked Then
            ComboBox1.Enabled = False
            NumericUpDown1.Enabled = False
            DateTimePicker1.Enabled = True
            Ustaw_Date()
            Podstaw_Obrazki()
        End If

    End Sub

    ''' <summary>
    ''' These three handlers run whichever option is selected, including when their own control is
    ''' disabled and its value is changed from code.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Ustaw_Date()
        Podstaw_Obrazki()
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Ustaw_Date()
        Podstaw_Obrazki()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Ustaw_Date()
        Podstaw_Obrazki()
    End Sub

#End Region

    Private Sub DGV_Glowny_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Glowny.CellContentClick

    End Sub

    ''' <summary>
    ''' Handling DataError, even with an empty body, stops the grid from showing its default error
    ''' dialog for a cell value it cannot display or parse.
    ''' </summary>
    Private Sub DGV_Glowny_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGV_Glowny.DataError

    End Sub
End Class
