' Builds filter strings from the form's date, worker, company, site and area controls, sends them
' to the web-service helpers, and shows the rows returned in DataGridView1 with a count in label1.
' Registromintrab and databtr share the same way of building the filter: each control adds one
' "&name=[token" fragment. databtr is reached through btndatabt_Click, which picks its record-type
' filter. btnfcierre_Click does not query; it saves the closing-day number for the chosen company.
Imports System.IO
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' extracols is appended last, after every filter fragment, so the caller can add more
    ''' parameters or columns to the "asist.mintrab" request.
    ''' </summary>
    Public Sub Registromintrab(ByVal extracols As String)
        Dim r As Integer
        Dim condi As String = ""
        ' In range mode DateTimePicker3 is the start and DateTimePicker2 the end; a start date
        ' later than the end date stops before any request is sent.
        If chkrangos.Checked = True Then
            If (DateTimePicker3.Value.Date > DateTimePicker2.Value.Date) Then
                MsgBox("La hora inicial no puede ser superior a la hora final", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            condi = condi & "&fec1=[fecr1." & Format(DateTimePicker3.Value, "dd/MM/yyyy")
            condi = condi & "&fec2=[fecr2." & Format(DateTimePicker2.Value, "dd/MM/yyyy")
            condi = condi & "&fecsub1=[fecrsub1." & Format(DateTimePicker3.Value, "dd/MM/yyyy")
            condi = condi & "&fecsub2=[fecrsub2." & Format(DateTimePicker2.Value, "dd/MM/yyyy")
        Else
            ' Without a range only the start date is sent, and the second date parameters get bare
            ' tokens with no date.
            condi = condi & "&fec1=[fec." & Format(DateTimePicker3.Value, "dd/MM/yyyy")
            condi = condi & "&fec2=[fec]"
            condi = condi & "&fecsub1=[fecsub." & Format(DateTimePicker3.Value, "dd/MM/yyyy")
            condi = condi & "&fecsub2=[fecsub]"
        End If
        ' The worker code is the text before the first dash, for example "123-Juan" gives InStr 4
        ' and Left(...,3) = "123"; text with no dash falls back to the codusu.1 token.
        If cbotrabajador.Text <> "Seleccione" AndAlso cbotrabajador.Text <> "" AndAlso cbotrabajador.Text.Contains("-") Then
            condi = condi & "&usu=[codusu." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
        Else
            condi = condi & "&usu=[codusu.1]"
        End If
        ' A selected value above zero asks for an inner join filtered on that id (5 gives
        ' "[joinemp.5"); zero or no selection gives a left join with an empty id, so "all" and
        ' "nothing selected" send the same tokens. The site and area blocks below repeat this.
        If cboempresa.SelectedValue IsNot Nothing Then
            condi = condi & "&jnemp=[" & IIf(cboempresa.SelectedValue > 0, "joininner", "joinleft")
            condi = condi & "&jnwhereemp=" & IIf(cboempresa.SelectedValue = 0, "[joinemp.]", "[joinemp." & cboempresa.SelectedValue.ToString)
        Else
            condi = condi & "&jnwhereemp=[joinemp.]"
            condi = condi & "&jnemp=[joinleft"
        End If
        If cbosede.SelectedValue IsNot Nothing Then
            condi = condi & "&jnsed=[" & IIf(cbosede.SelectedValue > 0, "joininner", "joinleft")
            condi = condi & "&jnwheresede=" & IIf(cbosede.SelectedValue = 0, "[joinsede.]", "[joinsede." & cbosede.SelectedValue.ToString)
        Else
            condi = condi & "&jnwheresede=[joinsede.]"
            condi = condi & "&jnsed=[joinleft"
        End If
        If cboagarea.SelectedValue IsNot Nothing Then
            condi = condi & "&jnar=[" & IIf(cboagarea.SelectedValue > 0, "joininner", "joinleft")
            condi = condi & "&jnwherearea=" & IIf(cboagarea.SelectedValue = 0, "[joinarea.]", "[joinarea." & cboagarea.SelectedValue.ToString)
        Else
            condi = condi & "&jnwherearea=[joinarea.]"
            condi = condi & "&jnar=[joinleft"
        End If
        ' label1 shows the count that llenardatagrid2 returns.
        r = llenardatagrid2(DataGridView1, creardatatablews("asist.mintrab" & condi & extracols))
        label1.Text = "Total de registros " & r
    End Sub
    ''' <summary>
    ''' The "Todas" entry or an empty company is rejected, because the closing day is stored per
    ''' company id.
    ''' </summary>
    Private Sub btnfcierre_Click(sender As System.Object, e As System.EventArgs) Handles btnfcierre.Click
        If cboempresa.Text = "Todas" Or cboempresa.Text = "" Then
            MsgBox("Debe seleccionar una empresa", MsgBoxStyle.Exclamation, Title)
            cboempresa.Focus()
            Exit Sub
        End If
        ' Looks up the selected company's row in the combo's own bound table to see whether a
        ' closing day is already stored.
        Dim fieldData() As DataRow = cboempresa.DataSource.Select("ID_Empresa ='" & cboempresa.SelectedValue & "'")
        ' A non-empty seventh field (index 6) on that row means a value exists, so it is updated;
        ' otherwise a new one is added.
        If (fieldData.Length > 0 AndAlso fieldData(0).ItemArray(6) <> "") Then
            ejecutarcomandows("diacierre.upddiacierre&val1=" & nmdiacierre.Value.ToString & "&val2=" & cboempresa.SelectedValue, "view")
        Else
            ejecutarcomandows("diacierre.adddiacierre&val1=" & nmdiacierre.Value.ToString & "&val2=" & cboempresa.SelectedValue, "view")
        End If
    End Sub
    ''' <summary>
    ''' Index 0 sends no record-type filter, 1 sends "1" and 2 sends "0"; any other index, such as
    ''' -1 with nothing selected, does nothing.
    ''' </summary>
    Private Sub btndatabt_Click(sender As System.Object, e As System.EventArgs) Handles btndatabt.Click
        Select Case cbotipreportebruto.SelectedIndex

            Case 0
                databtr("")
            Case 1
                databtr("1")
            Case 2
                databtr("0")
        End Select
    End Sub
    Sub databtr(ByVal tip As String)
        Dim sql As String
        sql = "asistencia.dtbt"
        ' A checked box leaves the token open ("[emp"), which differs from the closed "[emp]" sent
        ' when it is unchecked; this is how the request asks for the company, site or area column.
        sql = sql & "&empcol=[emp" & IIf(chkverempresa.Checked, "", "]")
        sql = sql & "&sedecol=[sed" & IIf(chkversede.Checked, "", "]")
        sql = sql & "&areacol=[are" & IIf(chkverarea.Checked, "", "]")
        sql = sql & "&val6=[nproc." & IIf(tip = "", "]", tip)
        ' Unlike Registromintrab, text without a dash is sent whole as the worker code instead of
        ' falling back to codusu.1.
        If cbotrabajador.Text <> "Seleccione" And cbotrabajador.Text <> "" Then
            If (cbotrabajador.Text.Contains("-")) Then
                sql = sql & "&val1=[codusu." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
            Else
                sql = sql & "&val1=[codusu." & cbotrabajador.Text & ""

            End If
        Else
            sql = sql & "&val1=[codusu.1]"
        End If
        ' The single-date mode reads DateTimePicker1, not DateTimePicker3; range mode fills
        ' val3/val4 from DateTimePicker3 and DateTimePicker2 and sends val2 closed and empty.
        sql = sql & "&val2=[bfec." & IIf(chkrangos.Checked, "]", DateTimePicker1.Value.ToString("dd/MM/yyyy"))
        sql = sql & "&val3=[bfecr1." & IIf(chkrangos.Checked, DateTimePicker3.Value.ToString("dd/MM/yyyy"), "]")

        sql = sql & "&val4=[bfecr2." & IIf(chkrangos.Checked, DateTimePicker2.Value.ToString("dd/MM/yyyy"), "]")
        ' The join tokens follow the same rule as in Registromintrab, but the area filter
        ' parameter is named jnwherear here.
        If cboempresa.SelectedValue IsNot Nothing Then
            sql = sql & "&jnemp=[" & IIf(cboempresa.SelectedValue > 0, "joininner", "joinleft")
            sql = sql & "&jnwhereemp=[joinemp." & IIf(cboempresa.SelectedValue = 0, "]", cboempresa.SelectedValue.ToString)
        Else
            sql = sql & "&jnwhereemp=[joinemp.]"
            sql = sql & "&jnemp=[joinleft"
        End If
        If cbosede.SelectedValue IsNot Nothing Then
            sql = sql & "&jnsed=[" & IIf(cbosede.SelectedValue > 0, "joininner", "joinleft")
            sql = sql & "&jnwheresede=[joinsede." & IIf(cbosede.SelectedValue = 0, "]", cbosede.SelectedValue.ToString)
        Else
            sql = sql & "&jnwheresede=[joinsede.]"
            sql = sql & "&jnsed=[joinleft"
        End If
        If cboagarea.SelectedValue IsNot Nothing Then
            sql = sql & "&jnar=[" & IIf(cboagarea.SelectedValue > 0, "joininner", "joinleft")
            sql = sql & "&jnwherear=[joinarea." & IIf(cboagarea.SelectedValue = 0, "]", cboagarea.SelectedValue.ToString)
        Else
            sql = sql & "&jnwherear=[joinarea.]"
            sql = sql & "&jnar=[joinleft"
        End If
        ' An empty reader name sends a closed, empty token, so no reader filter is applied.
        sql = sql & "&val5=[nombremarc." & IIf(cbolector2.Text = "", "]", cbolector2.Text)
        sql = sql & "&file1=files"
        ' Column setup and label1 run only when rows came back; with zero rows label1 keeps its
        ' previous text.
        Dim r As Integer = llenardatagrid(DataGridView1, creardatatablews(sql))
        If r > 0 Then
            ' Renames the date column and hides helper columns, checking each by name because the
            ' returned columns depend on the request's options.
            If DataGridView1.Columns.Contains("Registro") Then
                DataGridView1.Columns("Registro").HeaderText = "Fecha"
            End If
            If DataGridView1.Columns.Contains("codregistrobt") Then
                DataGridView1.Columns("codregistrobt").Visible = False
            End If
            If DataGridView1.Columns.Contains("sigdia1") Then
                DataGridView1.Columns("sigdia1").Visible = False
            End If
            If DataGridView1.Columns.Contains("sigdia2") Then
                DataGridView1.Columns("sigdia2").Visible = False
            End If
            If DataGridView1.Columns.Contains("sigdia3") Then
                DataGridView1.Columns("sigdia3").Visible = False
            End If
            If DataGridView1.Columns.Contains("sigdia4") Then
                DataGridView1.Columns("sigdia4").Visible = False
            End If
            If DataGridView1.Columns.Contains("sigdia5") Then
                DataGridView1.Columns("sigdia5").Visible = False
            End If
            If DataGridView1.Columns.Contains("sigdia6") Then
                DataGridView1.Columns("sigdia6").Visible = False
            End If
            If DataGridView1.Columns.Contains("sigdia7") Then
                DataGridView1.Columns("sigdia7").Visible = False
            End If
            If DataGridView1.Columns.Contains("sigdia8") Then
                DataGridView1.Columns("sigdia8").Visible = False
            End If
            If DataGridView1.Columns.Contains("HrioIng") Then
                DataGridView1.Columns("HrioIng").Visible = False
            End If
            If DataGridView1.Columns.Contains("HrioSal") Then
                DataGridView1.Columns("HrioSal").Visible = False
            End If
            If DataGridView1.Columns.Contains("he_extraida") Then
                DataGridView1.Columns("he_extraida").Visible = False
            End If
            Dim imagefirma As New DataGridViewImageColumn
            Dim img As Image
            ' The icon is loaded only if img\doc.png exists under the application folder; the
            ' column is added before the loop so each row's "Firma" cell can be set.
            If File.Exists(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "img", "doc.png")) = True Then
                img = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "img", "doc.png"))
            End If
            DataGridView1.Columns.Add(imagefirma)
            imagefirma.HeaderText = "Firma"
            imagefirma.Name = "Firma"
            Dim i As Integer
            ' Rows whose "file" value is not empty get the icon in the Firma column.
            For i = 0 To DataGridView1.Rows.Count - 1 Step 1
                If DataGridView1.Columns.Contains("file") Then
                    If DataGridView1.Rows(i).Cells("file").Value <> "" Then
                        DataGridView1.Rows(i).Cells("Firma").Value = img
                    End If
                End If
                ' Colors are checked in order: he_extraida 0 with Tip.Reg exactly "No
                ' identificado" comes first, then any he_extraida 1, then a Tip.Reg containing "+"
                ' or "No identificado"; other rows keep the default color.
                If (DataGridView1.Rows(i).Cells("he_extraida").Value = 0 And DataGridView1.Rows(i).Cells("Tip.Reg").Value.ToString = "No identificado") Then
                    DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(100, 227, 254)
                ElseIf (DataGridView1.Rows(i).Cells("he_extraida").Value = 1) Then
                    DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(100, 127, 254)
                ElseIf (DataGridView1.Rows(i).Cells("Tip.Reg").Value.ToString.Contains("+") Or DataGridView1.Rows(i).Cells("Tip.Reg").Value.ToString.Contains("No identificado")) Then
                    DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(100, 177, 254)
                End If
            Next i
            ' Shows the count that llenardatagrid returned, not the number of rows colored.
            label1.Text = "Total de registros " & r.ToString
        End If
    End Sub

End Class
