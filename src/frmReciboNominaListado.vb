' A search screen for payroll receipts, with a condition grid, a tree of filter fields and a
' results grid. Filter fields load into the tree from the database, and the user drags them onto
' the condition grid, where each row carries a display name, an operator, a value, a hidden SQL
' expression and a hidden type code. Filtrar checks every row and then builds one query with an
' AND clause per row, binds the result to the listing and styles cancelled receipts. Picking a row
' passes its document type and folio to the linked receipt form, which must be assigned through
' VentanaRecibo first.
Imports C1.Win.C1FlexGrid
Public Class frmReciboNominaListado
    ''' <summary>
    ''' Receipt form that double-click and Clonar load the selected receipt into; it stays Nothing
    ''' until VentanaRecibo is set.
    ''' </summary>
    Private frmVentanaRecibo As frmReciboNomina
    ''' <summary>
    ''' Set on a tree press and cleared on every mouse move, so each press can start at most one
    ''' drag.
    ''' </summary>
    Private bIsMouseDown As Boolean
    ''' <summary>
    ''' Tag of the dragged node, read by fgCon_DragDrop instead of the drag payload and emptied
    ''' after each drop.
    ''' </summary>
    Private strFilDrag As String = ""

    Private Sub frmReciboNominaListado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        Me.WindowState = FormWindowState.Maximized

        ' The listing is cleared and its columns are set up before the filter tree and the default
        ' conditions are built.
        Me.ConfiguraListado(True)

        Me.CamposFiltro()
        Call Me.ConfiguraCondiciones()

        Me.Cursor = Cursors.Default
    End Sub
    'Listado de filtros disponibles
    Private Sub CamposFiltro()
        Dim sSQL As String
        Dim SQLDb As SqlClient.SqlConnection
        Dim Cmd As SqlClient.SqlCommand
        Dim Rs As SqlClient.SqlDataReader
        Dim nod As TreeNode

        ' Each row of campo_filtro for the module number held in the form's Tag becomes one node,
        ' tagged "sqlExpression/typeCode" for the drop handler to split.
        Me.tvFil.Nodes.Clear()
        SQLDb = DbConn()

        If Not SQLDb Is Nothing Then
            Cmd = New SqlClient.SqlCommand
            Cmd.Connection = SQLDb

            sSQL = "SELECT * "
            sSQL &= "FROM "
            sSQL &= "campo_filtro "
            sSQL &= "WHERE "
            sSQL &= "cf_modulo = " & Me.Tag

            Cmd.CommandText = sSQL

            Try
                Rs = Cmd.ExecuteReader

                While Rs.Read
                    nod = Me.tvFil.Nodes.Add(Rs("cf_nombre_campo"))
                    nod.Tag = Rs("cf_campo_sql") & "/" & Rs("cf_tipo_dato")

                    nod.ImageIndex = 0
                    nod.SelectedImageIndex = 0
                End While
                Rs.Close()
            Catch ex As Exception
                MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            SQLDb.Close()
        End If
    End Sub

    'Arrastrar y Soltar
    Private Sub tvFil_MouseDown(sender As Object, e As MouseEventArgs) Handles tvFil.MouseDown
        ' Clicking empty space sets SelectedNode to Nothing, so MouseMove starts no drag.
        tvFil.SelectedNode = tvFil.GetNodeAt(e.Location)
        bIsMouseDown = True
    End Sub
    Private Sub tvFil_MouseMove(sender As Object, e As MouseEventArgs) Handles tvFil.MouseMove
        If bIsMouseDown = True Then
            If Not tvFil.SelectedNode Is Nothing Then
                strFilDrag = tvFil.SelectedNode.Tag
                bIsMouseDown = False
                ' The flag is cleared before DoDragDrop, which blocks until the drop ends, so this
                ' press cannot start the drag again.
                tvFil.DoDragDrop(tvFil.SelectedNode.Tag, DragDropEffects.Copy)
            End If
        End If
        bIsMouseDown = False
    End Sub

    'Condiciones
    Private Sub ConfiguraCondiciones()
        Dim rng As CellRange

        Dim CStyle As CellStyle
        ' The keys are the SQL operators that get stored in column 1, and the values are the
        ' labels the grid shows through the DataMap.
        Dim lstOper As New System.Collections.Specialized.ListDictionary()
        lstOper.Add("=", "Igual a")
        lstOper.Add(">", "Mayor que")
        lstOper.Add(">=", "Mayor o igual que")
        lstOper.Add("<", "Menor que")
        lstOper.Add("<=", "Menor o igual que")
        lstOper.Add("LIKE", "Es como")


        Me.fgCon.Cols.Count = 5
        Me.fgCon.Rows.Count = 1

        Me.fgCon.Cols(0).Caption = "Campo"

        Me.fgCon.Cols(1).Caption = "Operador"
        Me.fgCon.Cols(1).DataMap = lstOper

        Me.fgCon.Cols(2).Caption = "Valor"
        Me.fgCon.Cols(2).TextAlign = TextAlignEnum.CenterCenter
        Me.fgCon.Cols(2).ImageAlign = ImageAlignEnum.CenterCenter

        ' Column 3 holds the SQL expression and column 4 the type code, and ObtieneRecibos reads
        ' both when it builds the WHERE clause.
        Me.fgCon.Cols(3).Visible = False
        Me.fgCon.Cols(4).Visible = False

        'Condicionales por defecto
        Me.fgCon.Rows.Add()
        rng = Me.fgCon.GetCellRange(Me.fgCon.Rows.Count - 1, 2)
        CStyle = Me.fgCon.Styles.Add("TDAnio")
        CStyle.DataType = GetType(Integer)
        rng.Style = CStyle

        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 0, "Año")
        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 1, "=")
        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 2, Year(Now))
        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 3, "YEAR(a.nrec_fecha_emision)")
        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 4, "INT")

        Me.fgCon.Rows.Add()
        rng = Me.fgCon.GetCellRange(Me.fgCon.Rows.Count - 1, 2)
        CStyle = Me.fgCon.Styles.Add("TDMes")
        CStyle.DataType = GetType(Integer)
        rng.Style = CStyle

        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 0, "Mes")
        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 1, "=")
        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 2, Month(Now))
        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 3, "MONTH(a.nrec_fecha_emision)")
        Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 4, "INT")

        Me.fgCon.AutoSizeCols()
    End Sub
    Private Sub fgCon_DragEnter(sender As Object, e As DragEventArgs) Handles fgCon.DragEnter
        ' Every drag over the grid is accepted as a copy, and DragDrop checks whether a field was
        ' actually dragged.
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub fgCon_DragDrop(sender As Object, e As DragEventArgs) Handles fgCon.DragDrop
        Dim strCampoSQL As String = ""
        Dim strCampoTD As String = ""
        Dim rng As CellRange
        Dim CStyle As CellStyle

        If Len(strFilDrag) > 0 Then
            ' The Tag is split at the first slash, and the type code is the next three characters;
            ' for "x.campo/DEC" that gives "x.campo" and "DEC".
            strCampoSQL = Mid(strFilDrag, 1, InStr(1, strFilDrag, "/") - 1)
            strCampoTD = Mid(strFilDrag, InStr(1, strFilDrag, "/") + 1, 3)

            Try
                Me.fgCon.AddItem("")
                ' The caption comes from the tree's selected node, which is still the node that
                ' was dragged.
                Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 0, tvFil.SelectedNode.Text)
                Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 3, strCampoSQL)
                Me.fgCon.SetData(Me.fgCon.Rows.Count - 1, 4, strCampoTD)

                rng = Me.fgCon.GetCellRange(Me.fgCon.Rows.Count - 1, 2)

                ' The value cell gets a style named after the field so its editor accepts the
                ' field's type. A type code outside these six leaves DataType unset.
                CStyle = Me.fgCon.Styles.Add("TD" & tvFil.SelectedNode.Text)
                Select Case strCampoTD
                    Case "DBL" : CStyle.DataType = GetType(Double)
                    Case "DEC" : CStyle.DataType = GetType(Decimal)
                    Case "INT" : CStyle.DataType = GetType(Integer)
                    Case "STR" : CStyle.DataType = GetType(String)
                    Case "BLN" : CStyle.DataType = GetType(Boolean)
                    Case "DTT" : CStyle.DataType = GetType(DateTime)
                End Select

                rng.Style = CStyle
            Catch ex As Exception

            End Try

            Me.fgCon.AutoSizeCols()
            strFilDrag = ""
        End If

    End Sub
    Private Sub fgCon_AfterEdit(sender As Object, e As RowColEventArgs) Handles fgCon.AfterEdit
        ' Row 0 is the header, so only edits to condition rows resize a column.
        If e.Row > 0 Then
            Me.fgCon.AutoSizeCol(e.Col)
        End If
    End Sub
    Private Sub biCondDel_Click(sender As Object, e As EventArgs) Handles biCondDel.Click
        ' Any condition row can be removed, the default year and month rows included, but the
        ' header row cannot.
        If Me.fgCon.Row > 0 Then
            Me.fgCon.RemoveItem(Me.fgCon.Row)
        End If
    End Sub
    Private Sub biCondFiltrar_Click(sender As Object, e As EventArgs) Handles biCondFiltrar.Click
        ' Row numbers match the condition numbers shown in the messages, because conditions start
        ' at row 1 under the header. The first empty field, operator or value stops the search.
        For nCond As Integer = 1 To Me.fgCon.Rows.Count - 1
            If Me.fgCon.GetDataDisplay(nCond, 0).Length = 0 Then
                MessageBox.Show("Necesita especificar el 'Campo' para la condición " & nCond & ".", "FALTA INFORMACION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Me.fgCon.GetDataDisplay(nCond, 1).Length = 0 Then
                MessageBox.Show("Necesita especificar el 'Operador' para la condición " & nCond & ".", "FALTA INFORMACION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Me.fgCon.GetDataDisplay(nCond, 2).Length = 0 Then
                MessageBox.Show("Necesita especificar el 'Valor' para la condición " & nCond & ".", "FALTA INFORMACION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Next nCond

        Me.fgCon.Select(0, 0)

        Me.ObtieneRecibos()
    End Sub

    'Listado
    Private Sub ConfiguraListado(ByVal bLimpiar As Boolean)
        Dim SQLDb As SqlClient.SqlConnection
        Dim Cmd As SqlClient.SqlCommand
        Dim Rs As SqlClient.SqlDataReader
        Dim sSQL As String
        ' Maps tipdoc_id to tipdoc_nombre for active document types, so listing column 0 shows
        ' names while it holds ids.
        Dim lstTiposDocumento As New System.Collections.Specialized.ListDictionary()


        SQLDb = DbConn()
        If SQLDb IsNot Nothing Then
            Cmd = New SqlClient.SqlCommand
            Cmd.Connection = SQLDb

            sSQL = "SELECT "
            sSQL &= "tipdoc_id, "
            sSQL &= "tipdoc_nombre "
            sSQL &= "FROM "
            sSQL &= "tipo_documento "
            sSQL &= "WHERE "
            sSQL &= "tipdoc_estatus = 1 "
            sSQL &= "ORDER BY "
            sSQL &= "tipdoc_nombre ASC"

            Cmd.CommandText = sSQL
            Try
                Rs = Cmd.ExecuteReader

                While Rs.Read
                    lstTiposDocumento.Add(Rs("tipdoc_id"), Rs("tipdoc_nombre"))
                End While
                Rs.Close()
            Catch ex As Exception
                ' If the query fails, the method returns before configuring the grid. If DbConn
                ' returns Nothing, the grid is configured with an empty document type map.
                SQLDb.Close()
                MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Exit Sub
            End Try

            SQLDb.Close()
        End If


        ' True unbinds the grid and resets it to seven columns and a header only. False keeps the
        ' bound DataTable and only reapplies captions, formats and visibility to its columns.
        If bLimpiar = True Then
            Me.fgListado.DataSource = Nothing

            Me.fgListado.Cols.Count = 7
            Me.fgListado.Rows.Count = 1
        End If

        Me.fgListado.Cols(0).Caption = "Documento"
        Me.fgListado.Cols(0).DataMap = lstTiposDocumento
        Me.fgListado.Cols(1).Caption = "Folio"
        Me.fgListado.Cols(2).Caption = "Empleado"
        Me.fgListado.Cols(3).Caption = "Fecha Emision"
        Me.fgListado.Cols(4).Caption = "Concepto"
        Me.fgListado.Cols(5).Caption = "Importe"
        Me.fgListado.Cols(5).DataType = GetType(Double)
        Me.fgListado.Cols(5).Format = "c"
        ' Column 6 holds nrec_estatus, hidden, which is used to style cancelled receipts.
        Me.fgListado.Cols(6).Visible = False

        Me.fgListado.AutoSizeCols()
    End Sub
    Private Sub ObtieneRecibos()
        Dim sSQL As String
        Dim SQLDb As SqlClient.SqlConnection
        Dim Cmd As SqlClient.SqlCommand
        Dim Adap As SqlClient.SqlDataAdapter
        Dim Dt As DataTable
        Dim k As Integer

        ' Old results are cleared first, so a failed query leaves an empty listing.
        Me.ConfiguraListado(True)

        SQLDb = DbConn()
        If Not SQLDb Is Nothing Then
            sSQL = "SELECT "
            sSQL &= "a.tipdoc_id"
            sSQL &= ",a.nrec_folio"
            sSQL &= ",c.nemp_nombre"
            sSQL &= ",a.nrec_fecha_emision"
            sSQL &= ",a.nrec_concepto"
            sSQL &= ",SUM((CASE WHEN LEN(b.ntp_clave) > 0 THEN (b.nrecdes_monto_gavado + b.nrecdes_monto_exento) ELSE ((b.nrecdes_monto_gavado + b.nrecdes_monto_exento) * -1) END))"
            sSQL &= ",a.nrec_estatus "
            sSQL &= "FROM "
            sSQL &= "nomina_recibo a, "
            sSQL &= "nomina_recibo_desglose b, "
            sSQL &= "nomina_empleado c "
            sSQL &= "WHERE "
            sSQL &= "b.tipdoc_id = a.tipdoc_id AND "
            sSQL &= "b.nrec_folio = a.nrec_folio AND "
            sSQL &= "a.nemp_id = c.nemp_id "

            Cmd = New SqlClient.SqlCommand

            ' Each condition row adds an AND clause built from its hidden expression, operator and
            ' value. Parameters are named @v plus the row number, so every name is unique, and a
            ' row whose type code is not listed adds nothing.
            For k = 1 To Me.fgCon.Rows.Count - 1
                Select Case Me.fgCon.GetData(k, 4)
                    Case "DBL", "INT", "DEC"
                        sSQL &= "AND " & Me.fgCon.GetData(k, 3) & " " & Me.fgCon.GetData(k, 1) & " @v" & k & " "
                        Cmd.Parameters.AddWithValue("@v" & k, Me.fgCon.GetData(k, 2))
                    Case "STR"
                        If Me.fgCon.GetData(k, 1) = "LIKE" Then
                            ' LIKE becomes a contains match, with the parameter wrapped in % on
                            ' both sides.
                            sSQL &= "AND " & Me.fgCon.GetData(k, 3) & " " & Me.fgCon.GetData(k, 1) & " '%' + @v" & k & " + '%' "
                        Else
                            sSQL &= "AND " & Me.fgCon.GetData(k, 3) & Me.fgCon.GetData(k, 1) & "@v" & k & " "
                        End If
                        Cmd.Parameters.AddWithValue("@v" & k, Me.fgCon.GetData(k, 2))
                    Case "BLN"
                        ' Boolean values are written as the literals 1 or 0, so no parameter is
                        ' added.
                        If Me.fgCon.GetData(k, 2) = True Then
                            sSQL &= "AND " & Me.fgCon.GetData(k, 3) & " " & Me.fgCon.GetData(k, 1) & " 1 "
                        Else
                            sSQL &= "AND " & Me.fgCon.GetData(k, 3) & " " & Me.fgCon.GetData(k, 1) & " 0 "
                        End If
                    Case "DTT"
                        ' Dates are written as a yyyyMMdd string literal, so the time part is
                        ' dropped.
                        sSQL &= "AND " & Me.fgCon.GetData(k, 3) & " " & Me.fgCon.GetData(k, 1) & " '" & Format(Me.fgCon.GetData(k, 2), "yyyyMMdd") & "' "
                End Select
            Next k

            ' Every selected column that is not aggregated is grouped, so each receipt gives one
            ' row with its summed amount.
            sSQL &= "GROUP BY "
            sSQL &= "a.tipdoc_id"
            sSQL &= ",a.nrec_folio"
            sSQL &= ",c.nemp_nombre"
            sSQL &= ",a.nrec_fecha_emision"
            sSQL &= ",a.nrec_concepto"
            sSQL &= ",a.nrec_estatus"

            Cmd.CommandText = sSQL
            Cmd.Connection = SQLDb
            Adap = New SqlClient.SqlDataAdapter
            Dt = New DataTable
            Try
                Adap.SelectCommand = Cmd
                Adap.Fill(Dt)

                Me.fgListado.DataSource = Dt

                'Crea el grid
                Me.ConfiguraListado(False)

                'Ordena el grid por Documento + Folio ascendentemente
                Me.fgListado.Sort(SortFlags.Ascending, 0, 1)

                'Colorear los recibos cancelados
                For k = 1 To Me.fgListado.Rows.Count - 1
                    ' A status of 0 marks a receipt as cancelled, and the whole row gets the
                    ' grid's CancelStyle.
                    If CInt(Me.fgListado.GetData(k, 6)) = 0 Then
                        Dim rng As CellRange
                        rng = Me.fgListado.GetCellRange(k, 0, k, Me.fgListado.Cols.Count - 1)
                        rng.Style = Me.fgListado.Styles("CancelStyle")
                    End If
                Next k
            Catch ex As Exception
                MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)

                SQLDb.Close()

                Exit Sub
            End Try

            SQLDb.Close()

            Me.fgListado.AutoSizeCols()
        End If
    End Sub
    Private Sub fgListado_AfterSort(sender As Object, e As SortColEventArgs) Handles fgListado.AfterSort
        Dim k As Integer

        ' Rows move when sorted, so every row is restyled from its status, including a reset to
        ' Normal for rows that are not cancelled.
        For k = 1 To Me.fgListado.Rows.Count - 1
            If CInt(Me.fgListado.GetData(k, 6)) = 0 Then
                Dim rng As CellRange
                rng = Me.fgListado.GetCellRange(k, 0, k, Me.fgListado.Cols.Count - 1)
                rng.Style = Me.fgListado.Styles("CancelStyle")
            Else
                Dim rng As CellRange
                rng = Me.fgListado.GetCellRange(k, 0, k, Me.fgListado.Cols.Count - 1)
                rng.Style = Me.fgListado.Styles("Normal")
            End If

        Next k

        ' This runs on every sort, and it queries the document types again.
        Me.ConfiguraListado(False)
    End Sub

    Private Sub fgListado_DoubleClick(sender As Object, e As EventArgs) Handles fgListado.DoubleClick
        If Me.fgListado.Row > 0 Then
            ' The receipt form is reset and then loaded with the document type id and folio of the
            ' current row. The call fails if VentanaRecibo was never set.
            Me.frmVentanaRecibo.NuevaCaptura()
            Me.frmVentanaRecibo.ObtieneRecibo(Me.fgListado.GetData(Me.fgListado.Row, 0), Me.fgListado.GetData(Me.fgListado.Row, 1), False)
            ' The form is hidden instead of being closed, so the conditions and results are kept;
            ' Buscar shows it again.
            Me.Opacity = 0
            Me.Hide()
        End If
    End Sub
    Private Sub biClonar_Click(sender As Object, e As EventArgs) Handles biClonar.Click
        If Me.fgListado.Row > 0 Then
            Me.frmVentanaRecibo.NuevaCaptura()
            ' Same as double-click, except the third argument to ObtieneRecibo is True.
            Me.frmVentanaRecibo.ObtieneRecibo(Me.fgListado.GetData(Me.fgListado.Row, 0), Me.fgListado.GetData(Me.fgListado.Row, 1), True)
            Me.Opacity = 0
            Me.Hide()
        End If
    End Sub

    Private Sub biCerrar_Click(sender As Object, e As EventArgs) Handles biCerrar.Click
        ' Cancel is returned to a modal caller, and closing drops the conditions and results that
        ' hiding would keep.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Must be assigned before the user opens or clones a receipt, since both handlers call methods
    ''' on it.
    ''' </summary>
    Public Property VentanaRecibo() As frmReciboNomina
        Set(ByVal Value As frmReciboNomina)
            Me.frmVentanaRecibo = Value
        End Set
        Get
            Return Me.frmVentanaRecibo
        End Get
    End Property
End Class
