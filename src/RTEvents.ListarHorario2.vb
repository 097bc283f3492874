' Loads the monthly shift schedule into DataGridView1 using a filter built from the form's combos,
' then reshapes the grid into a calendar. It drops day columns past the month's length and gives
' each day column a Spanish weekday header. It also swaps each cell's shift code for the matching
' description and colour from the jornadas list.
Imports System.Data

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    Private Sub btnHorario2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHorario2.Click
        ' The button stays disabled while loading; the Finally block re-enables it even if loading
        ' throws.
        btnHorario2.Enabled = False
        Try

        Dim varwhereglob As String = ""

        ' SelectedIndex is used directly as the month number here; the date code below takes December for "Todos" (13).
        varwhereglob = "jornadaxusuario.lstjorxusu&val1=" & cbomeshorario.SelectedIndex.ToString & "&val2=" & txtaniohorartio.Value.ToString

        ' No selection or a zero value sends the filter with no code; area and sede follow the
        ' same rule.
        If cboempresa.SelectedValue Is Nothing Then
            varwhereglob += "&emp=[jxucodemp.]"
        Else
            varwhereglob &= "&emp=[jxucodemp." & IIf(cboempresa.SelectedValue = 0, "]", cboempresa.SelectedValue.ToString())
        End If
        If cboagarea.SelectedValue Is Nothing Then
            varwhereglob += "&area=[jxucodar.]"
        Else
            varwhereglob &= "&area=[jxucodar." & IIf(cboagarea.SelectedValue = 0, "]", cboagarea.SelectedValue.ToString())
        End If
        If cbosede.SelectedValue Is Nothing Then
            varwhereglob += "&sede=[juxcodsed.]"
        Else
            varwhereglob &= "&sede=[juxcodsed." & IIf(cbosede.SelectedValue = 0, "]", cbosede.SelectedValue.ToString())
        End If
        ' Worker text is expected as "code-name"; only the part before the first dash is sent, so
        ' "123-X" gives 123.
        If cbotrabajador.Text <> "Seleccione" AndAlso cbotrabajador.Text <> "" AndAlso cbotrabajador.Text.Contains("-") Then
            varwhereglob += "&enrollnumber=[codusu." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
        Else
            varwhereglob += "&enrollnumber=[codusu.]"
        End If
        llenardatagrid2(DataGridView1, creardatatablews(varwhereglob))

        Dim dtjornadas As DataTable = creardatatablews("jornadas.lstjor2")

        Dim drj() As DataRow
        Dim i As Short, k As Int32, q As Int32, fecjor As Date, descrj As String
        Dim diasdelmes As Int16
        Dim fchmes As Date = Convert.ToDateTime(txtaniohorartio.Value.ToString("0000") & "/" & CStr(Math.Min(cbomeshorario.SelectedIndex, 12)) & "/" & "01")
        Dim fchmes2 As Date = fchmes.AddMonths(1)
        ' Last day of the month is the next month's first day minus one, e.g. 2023/02/01 gives 28.
        diasdelmes = fchmes2.AddDays(-1).Day

        ' Removes 31 - diasdelmes trailing columns: three for a 28-day month, none for 31 days.
        For i = 0 To CShort(30 - diasdelmes)
            DataGridView1.Columns.RemoveAt(DataGridView1.Columns.Count - 1)
        Next
        ' Columns 0 to 2 are not days; column k holds day k - 2, so column 3 is day 1.
        For k = 3 To DataGridView1.Columns.Count - 1

            If k > 2 Then
                fecjor = Date.ParseExact((k - 2).ToString("00") & "/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "dd/MM/yyyy", Nothing)
                descrj = fecjor.ToString("dddd", New Globalization.CultureInfo("es-ES")) & (k - 2).ToString("00")
                DataGridView1.Columns(k).HeaderText = descrj
            End If

            For q = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(q).Cells(k).Value <> "" Then
                    ' The first jornadas row with this code supplies the description (item 1) and
                    ' a "|"-separated colour (item 2); unmatched codes stay unchanged.
                    drj = dtjornadas.Select("codjornada='" & DataGridView1.Rows(q).Cells(k).Value & "'")
                    If drj.Length > 0 Then
                        DataGridView1.Rows(q).Cells(k).Value = drj(0).ItemArray(1)
                        DataGridView1.Rows(q).Cells(k).Style.BackColor = ConvertirStringAColor(drj(0).ItemArray(2), "|")
                    End If
                End If

            Next
        Next
        Finally
            btnHorario2.Enabled = True
        End Try

    End Sub

End Class
