' Saves the schedule grid for either one month or a whole year by sending text commands through
' ejecutarcomandows. The click handler first checks the user's level, that the grid has data and
' that a period is chosen, then asks for confirmation. In monthly mode it builds a filter string
' from the company, area, site and worker combos and sends one delete for the month with that
' filter. It then sends one add per filled day cell in each row, and finally calls processdata for
' that month and year. In annual mode it sends a yearly delete per row, then one add for every day
' of the year, and both modes end with a result message and a call to btnHorario_Click.
Imports System.Data.SqlClient
Imports zkemkeeper
Imports libzkfpcsharp

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid layout this relies on: cell 0 supplies val2 for every command of its row. In
    ''' monthly mode cells 3 to 33 hold the values for days 1 to 31, so the cell index is the day
    ''' plus 2. In annual mode cell 2 decides whether a row is sent and cell 3 supplies val1.
    ''' cbomeshorario's index is used directly: 0 means no period, 1 to 12 is the month number and
    ''' 13 is the whole year.
    ''' </summary>
    Private Sub btnguardarhorario2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarhorario2.Click

        ' Only the level strings "1", "2" and "3" pass; any other value of nivel stops the handler
        ' here before any command is sent.
        If (nivel = "1" Or nivel = "2" Or nivel = "3") = False Then
            MsgBox("No tiene privilegios para modificar", vbExclamation, Title)
            Return
        End If
        ' OrElse short-circuits, so Rows(0) is read only when a row exists and ToString is called
        ' only on a value that is not Nothing. Only the first row's cell 0 is checked; later rows
        ' can still be blank.
        If DataGridView1.RowCount = 0 OrElse DataGridView1.Rows(0).Cells(0).Value Is Nothing OrElse DataGridView1.Rows(0).Cells(0).Value.ToString = "" Then
            MsgBox("No hay ningun registro para actualizar", vbExclamation, Title)
            Return
        End If
        ' Index 0 counts as no selection; every other index continues, with 13 taking the annual
        ' branch below.
        If cbomeshorario.SelectedIndex = 0 Then
            MsgBox("No ha seleccionado un periodo", vbExclamation, Title)
            Return
        End If
        If MsgBox("¿Confirma que desea actualizar los registros?", vbYesNo, "Actualizando") = vbYes Then
            ' whereclause collects four "&name=value" pairs that are appended to the monthly
            ' delete command; the annual branch builds it too but never sends it.
            Dim whereclause As String = ""

            If cboempresa.SelectedValue Is Nothing Then
                whereclause += "&usuemp=[codemp.]"
            Else
                ' A missing selection and a selected value of 0 both give the bare "[codemp.]"
                ' token; otherwise the value follows the "[codemp." prefix, so value 7 gives
                ' "&usuemp=[codemp.7". IIf evaluates both branches, which only costs an extra
                ' string concatenation here.
                whereclause &= "&usuemp=" & IIf(cboempresa.SelectedValue = 0, "[codemp.]", "[codemp." & cboempresa.SelectedValue.ToString)
            End If

            If cboagarea.SelectedValue Is Nothing Then
                whereclause += "&usuar=[codar.]"
            Else
                ' Same rule for the area combo: no selection or 0 gives "[codar.]", any other
                ' value is appended after "[codar.".
                whereclause &= "&usuar=" & IIf(cboagarea.SelectedValue = 0, "[codar.]", "[codar." & cboagarea.SelectedValue.ToString)
            End If

            If cbosede.SelectedValue Is Nothing Then
                whereclause += "&usused=[codsed.]"
            Else
                ' Same rule for the site combo, producing the usused pair.
                whereclause &= "&usused=" & IIf(cbosede.SelectedValue = 0, "[codsed.]", "[codsed." & cbosede.SelectedValue.ToString)
            End If

            ' The worker code is the text before the first "-". For "105-Perez" InStr returns 4,
            ' Left takes 3 characters and the pair becomes "&usu=[jxucodusu.105". The placeholder
            ' "Seleccione", empty text and text without a dash all fall back to "[jxucodusu.1]".
            ' The Contains check also keeps Left from receiving a negative length.
            If cbotrabajador.Text <> "Seleccione" AndAlso cbotrabajador.Text <> "" AndAlso cbotrabajador.Text.Contains("-") Then
                whereclause += "&usu=[jxucodusu." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
            Else
                whereclause += "&usu=[jxucodusu.1]"
            End If


            Dim profile As String = ""
            Dim periodo As String = ""
            Dim anio As String = ""
            Dim huboerror As Boolean = False
            ' Every index except 13 takes the monthly path, so SelectedIndex here is the month
            ' number 1 to 12.
            If cbomeshorario.SelectedIndex <> 13 Then
                ' The delete is sent once, before any row's adds. Its val1 is the month without
                ' padding (for example "3") and its val2 is the year, followed by the filter
                ' pairs.
                ejecutarcomandows("jornadaxusuario.deljorxus&val1=" & cbomeshorario.SelectedIndex.ToString & "&val2=" & txtaniohorartio.Value.ToString & whereclause, "view")
                Dim diasmes As Int16 = 0

                ' The last day of the month is found by taking the first of the month, adding one
                ' month and stepping back one day. For month 4 this gives day 30, so diasmes is
                ' 30; for February it is 28 or 29 depending on the year. diasmes only gates days
                ' 29 to 31 further down.
                diasmes = Convert.ToDateTime(txtaniohorartio.Value.ToString("0000") + "/" & cbomeshorario.SelectedIndex & "/01").AddMonths(1).AddDays(-1).Day
                For l = 0 To DataGridView1.RowCount - 1
                    ' An exception in a row stops the rest of that row's days and moves on to the
                    ' next row. The final message then reports that not all the data was
                    ' saved.
                    Try
                        If DataGridView1.Rows(l).Cells(3).Value IsNot Nothing Then
                            ' Each day column is sent only when its cell is not Nothing. val1 is
                            ' the cell's value, val2 the row's cell 0, and val3 is built as
                            ' "dd/MM/yyyy" with literal slashes. The day is fixed per column, and
                            ' the month and year are padded with "00" and "0000"; for month 3,
                            ' cell 3 sends day "01/03/" followed by the four-digit year.
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(3).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "01/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(4).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(4).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "02/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(5).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(5).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "03/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(6).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(6).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "04/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(7).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(7).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "05/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(8).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(8).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "06/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(9).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(9).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "07/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(10).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(10).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "08/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(11).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(11).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "09/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(12).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(12).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "10/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(13).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(13).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "11/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(14).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(14).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "12/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(15).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(15).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "13/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(16).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(16).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "14/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(17).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(17).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "15/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(18).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(18).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "16/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(19).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(19).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "17/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(20).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(20).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "18/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(21).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(21).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "19/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(22).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(22).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "20/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(23).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(23).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "21/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(24).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(24).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "22/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(25).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(25).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "23/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(26).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(26).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "24/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(27).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(27).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "25/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(28).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(28).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "26/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(29).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(29).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "27/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        If DataGridView1.Rows(l).Cells(30).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(30).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "28/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                        End If
                        ' Days 1 to 28 exist in every month and need no guard; days 29 to 31 are
                        ' sent only when the month has them. With diasmes equal to 30, cells 31
                        ' and 32 (days 29 and 30) are sent and cell 33 is ignored even if it holds
                        ' a value.
                        If diasmes > 28 Then
                            If DataGridView1.Rows(l).Cells(31).Value IsNot Nothing Then
                                ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(31).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "29/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                            End If
                        End If
                        If diasmes > 29 Then
                            If DataGridView1.Rows(l).Cells(32).Value IsNot Nothing Then
                                ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(32).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "30/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                            End If
                        End If
                        If diasmes > 30 Then
                            If DataGridView1.Rows(l).Cells(33).Value IsNot Nothing Then
                                ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(l).Cells(33).Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & "31/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                            End If
                        End If
                    Catch ex As Exception
                        ' The failure is only recorded; the For loop goes on with the next row,
                        ' and rows before the failing one stay sent.
                        huboerror = True
                    End Try
                Next
                ' processdata runs once after all rows, including when some rows failed. It
                ' receives the zero-padded month (for example "03") and the year as the control's
                ' Text rather than its Value.
                processdata(cbomeshorario.SelectedIndex.ToString("00"), txtaniohorartio.Text)
            Else
                'anual
                For l = 0 To DataGridView1.RowCount - 1
                    ' First annual pass: for each row whose cell 3 is set, deljorxus2 is sent with
                    ' the year as val1 and the row's cell 0 as val2. This pass covers every row
                    ' including the last. Its exceptions are swallowed without setting huboerror,
                    ' so they do not change the final message.
                    Try
                        If DataGridView1.Rows(l).Cells(3).Value IsNot Nothing Then
                            ejecutarcomandows("jornadaxusuario.deljorxus2" & "&val1=" & txtaniohorartio.Value & "&val2=" & DataGridView1.Rows(l).Cells(0).Value, "view")
                        End If
                    Catch ex As Exception
                    End Try
                Next
                ' The add pass stops one row short of the delete pass, so the last grid row gets
                ' no yearly entries.
                For l = 0 To DataGridView1.RowCount - 2 'el ultimo no lo cojo
                    Try
                        ' A row is sent when cell 2 is set, but val1 comes from cell 3, cut at its
                        ' first "-". If cell 3 has no dash, InStr returns 0 and Left receives
                        ' length -1, which throws ArgumentException. The Catch below then sets
                        ' huboerror and that row gets no days.
                        If DataGridView1.Rows(l).Cells(2).Value IsNot Nothing Then
                            ' OLE Automation dates of whole days are whole numbers, so stepping x
                            ' by 1 from the first to the last day of the year visits each day
                            ' once. That means 365 add commands per row, or 366 in a leap year.
                            Dim fecha01 = DateSerial(Convert.ToInt32(txtaniohorartio.Value), 1, 1).ToOADate
                            Dim fecha02 = DateSerial(Convert.ToInt32(txtaniohorartio.Value), 12, 31).ToOADate
                            For x = fecha01 To fecha02
                                ' Unlike the monthly path, val3 here is ordered "yyyy/MM/dd", and
                                ' because it comes from ToString the "/" is replaced by the
                                ' current culture's date separator. The monthly path concatenates
                                ' literal slashes instead.
                                ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & Microsoft.VisualBasic.Left(DataGridView1.Rows(l).Cells(3).Value, InStr(1, DataGridView1.Rows(l).Cells(3).Value, "-") - 1) & "&val2=" & DataGridView1.Rows(l).Cells(0).Value & "&val3=" & Date.FromOADate(x).ToString("yyyy/MM/dd"), "view")
                            Next
                        End If
                    Catch ex As Exception
                        ' As in the monthly path, the exception abandons the rest of that row's
                        ' year, and the loop moves on to the next row.
                        huboerror = True
                    End Try
                Next
            End If
            ' When rows were skipped by the caught exceptions, a warning is shown instead.
            If huboerror Then
                ' huboerror is set by failed adds in either mode, but not by failures in the
                ' annual delete pass.
                MsgBox("No se pudieron guardar todos los registros", vbExclamation, Title)
            Else
                MsgBox("Datos actualizados", vbInformation, Title)
            End If
            ' After either message the handler calls btnHorario_Click with the same sender and
            ' event arguments. This also happens when some rows failed.
            btnHorario_Click(sender, e)
        End If


    End Sub

End Class
