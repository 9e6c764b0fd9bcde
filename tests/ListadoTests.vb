Imports ZenlaLix

' The receipt list opened from Buscar, its conditions and results, and opening or
' cloning a receipt from it.
Public Class ListadoTests

    ''' <summary>
    ''' ReciboTests.Abre resets the database. Then three receipts are added: folio 1 active this
    ''' month, folio 2 cancelled this month, and folio 3 active two months back. Buscar shows the
    ''' list form, which is returned through its My.Forms default instance, the same one the receipt
    ''' form uses. The receipt form comes back through ByRef so the test can close it.
    ''' </summary>
    Private Function Abre(ByRef recibo As frmReciboNomina) As frmReciboNominaListado
        recibo = ReciboTests.Abre()
        Datos.Recibo(1, True, "UUID-1", Today)
        Datos.Recibo(2, False, "UUID-2", Today)
        Datos.Recibo(3, True, "UUID-3", Today.AddMonths(-2))
        recibo.biBuscar.PerformClick()
        Ui.Pump(300)
        Return ZenlaLix.My.MyProject.Forms.frmReciboNominaListado
    End Function

    ' Drags a field of the tree, not selected before, onto the conditions in one press-move-release
    ' of the mouse, as a user does.
    Private Sub Arrastra(lista As frmReciboNominaListado, campo As String)
        Dim nodo = lista.tvFil.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = campo)
        Assert.False(nodo.IsSelected)
        ' The press point is 5 px into the node at mid height, and the release point is mid-width
        ' of the conditions grid, 20 px above its bottom. Both are converted to screen coordinates
        ' for xdotool.
        Dim desde = lista.tvFil.PointToScreen(New Drawing.Point(nodo.Bounds.X + 5, nodo.Bounds.Y + nodo.Bounds.Height \ 2))
        Dim hasta = lista.fgCon.PointToScreen(New Drawing.Point(lista.fgCon.Width \ 2, lista.fgCon.Height - 20))
        ' The pointer is pressed, nudged 8 px right and 4 px down, then moved just short of the
        ' target and onto it, with 0.3 s pauses between steps.
        Dim raton = Process.Start(New ProcessStartInfo("xdotool", String.Format("mousemove {0} {1} mousedown 1 sleep 0.3 mousemove {2} {3} " &
            "sleep 0.3 mousemove {4} {5} sleep 0.3 mousemove {6} {7} sleep 0.3 mouseup 1", desde.X, desde.Y, desde.X + 8, desde.Y + 4,
            hasta.X - 5, hasta.Y, hasta.X, hasta.Y)) With {.UseShellExecute = False})
        ' xdotool runs in its own process. Pumping messages while it runs lets the form handle the
        ' drag and drop; a blocked UI thread would never process the drop.
        Do Until raton.HasExited
            Ui.Pump(50)
        Loop
        Ui.Pump(300)
    End Sub

    ''' <summary>
    ''' Answers at most one box with OK and returns what was shown; the list is empty when the
    ''' filter runs cleanly.
    ''' </summary>
    Private Function Filtra(lista As frmReciboNominaListado) As List(Of String)
        Return Ui.Answering({"OK"}, Sub() lista.biCondFiltrar.PerformClick())
    End Function

    Private Function Folios(lista As frmReciboNominaListado) As Integer()
        ' Reads column 1 of each data row, skipping header row 0. A grid with only its header
        ' gives Range a count of 0 and an empty array.
        Return Enumerable.Range(1, lista.fgListado.Rows.Count - 1).Select(Function(i) CInt(lista.fgListado.GetData(i, 1))).ToArray()
    End Function

    Private Function Cancelado(lista As frmReciboNominaListado, fila As Integer) As Boolean
        ' Compares by reference with the grid's named CancelStyle, so only rows given that exact
        ' style count as cancelled.
        Return lista.fgListado.GetCellRange(fila, 0).Style Is lista.fgListado.Styles("CancelStyle")
    End Function

    <Fact>
    Sub BuscaYResaltaCancelados()
        Dim recibo As frmReciboNomina = Nothing
        Dim lista = Abre(recibo)
        ' The tree has 12 fields. The conditions start as a header plus Año and Mes, and Mes
        ' defaults to the current month.
        Assert.Equal(12, lista.tvFil.Nodes.Count)
        Assert.Equal(3, lista.fgCon.Rows.Count)
        Assert.Equal({"Año", "Mes"}, {lista.fgCon.GetData(1, 0), lista.fgCon.GetData(2, 0)})
        Assert.Equal(Month(Now), lista.fgCon.GetData(2, 2))

        Arrastra(lista, "Empleado")
        Assert.Equal(4, lista.fgCon.Rows.Count)
        ' The dropped field becomes row 3, with its name, SQL column and STR type in columns 0, 3
        ' and 4.
        Assert.Equal({"Empleado", "c.nemp_nombre", "STR"}, {0, 3, 4}.Select(Function(c) lista.fgCon.GetData(3, c)))
        Assert.True(Ui.Escribe(lista.fgCon, 3, 2, "Ana"))
        ' A value without an operator is refused, and the message names condition 3.
        Assert.Equal({"FALTA INFORMACION|Necesita especificar el 'Operador' para la condición 3."}, Filtra(lista))
        Assert.True(Ui.Elige(lista.fgCon, 3, 1, "Es como"))
        Assert.Empty(Filtra(lista))
        ' "Es como" with the employee's name matches folios 1 and 2. Folio 3 is left out by the
        ' month condition, not by the name.
        Assert.Equal({1, 2}, Folios(lista))
        Assert.Equal("Recibo de nómina", lista.fgListado.GetDataDisplay(1, 0))
        ' The amount column shows the net of 1050 written by Datos.Recibo.
        Assert.Equal("$1,050.00", lista.fgListado.GetDataDisplay(1, 5))
        Assert.Equal({False, True}, {1, 2}.Select(Function(i) Cancelado(lista, i)))

        ' Two clicks on the Folio header sort it descending.
        Dim folioX = TextRenderer.MeasureText("Recibo de nómina", lista.fgListado.Font).Width + 44
        Ui.Clic(lista.fgListado, 0, folioX)
        Ui.Clic(lista.fgListado, 0, folioX)
        Assert.Equal({2, 1}, Folios(lista))
        ' The cancelled style moves with its receipt when the rows are re-sorted.
        Assert.Equal({True, False}, {1, 2}.Select(Function(i) Cancelado(lista, i)))

        lista.fgCon.Select(3, 0)
        lista.biCondDel.PerformClick()
        ' Deleting the selected Empleado condition leaves the two default rows.
        Assert.Equal(3, lista.fgCon.Rows.Count)
        recibo.Close()
    End Sub

    <Fact>
    Sub CondicionesTipadas()
        Dim recibo As frmReciboNomina = Nothing
        Dim lista = Abre(recibo)
        ' Row 2 is deleted before row 1 so the index of the first stays valid. This leaves no
        ' month or year limit.
        lista.fgCon.Select(2, 0)
        lista.biCondDel.PerformClick()
        lista.fgCon.Select(1, 0)
        lista.biCondDel.PerformClick()
        ' Filtering with an operator but no value is refused, naming condition 1.
        Assert.Equal({"FALTA INFORMACION|Necesita especificar el 'Valor' para la condición 1."}, Ui.Answering({"OK"},
            Sub()
                Arrastra(lista, "Folio")
                Ui.Elige(lista.fgCon, 1, 1, "Mayor que")
                lista.biCondFiltrar.PerformClick()
            End Sub))
        Ui.Escribe(lista.fgCon, 1, 2, "1")
        ' The typed text is stored in the field's type: Integer for Folio, and later Date for the
        ' emission date.
        Assert.IsType(Of Integer)(lista.fgCon.GetData(1, 2))
        Filtra(lista)
        ' Folio greater than 1, with no date limit, gives folios 2 and 3.
        Assert.Equal({2, 3}, Folios(lista))
        Arrastra(lista, "Fecha de emisión")
        Ui.Elige(lista.fgCon, 2, 1, "Menor que")
        ' An emission date earlier than one month ago leaves only folio 3, from two months back.
        Ui.Escribe(lista.fgCon, 2, 2, Today.AddMonths(-1).ToString("MM/dd/yyyy"))
        Assert.IsType(Of Date)(lista.fgCon.GetData(2, 2))
        Filtra(lista)
        Assert.Equal({3}, Folios(lista))
        lista.fgCon.Select(2, 0)
        lista.biCondDel.PerformClick()
        Arrastra(lista, "Vigente")
        Ui.Elige(lista.fgCon, 2, 1, "Igual a")
        ' Vigente equal to False keeps only the cancelled folio 2.
        Ui.Escribe(lista.fgCon, 2, 2, "False")
        Filtra(lista)
        Assert.Equal({2}, Folios(lista))
        recibo.Close()
    End Sub

    <Fact>
    Sub AbreYClonaDesdeLaLista()
        Dim recibo As frmReciboNomina = Nothing
        Dim lista = Abre(recibo)
        ' With the default year and month conditions, folios 1 and 2 are listed.
        Filtra(lista)
        Ui.Clic(lista.fgListado, 2, 40)
        ' Double-clicking the selected second row opens folio 2 in the receipt form and hides the
        ' list. Being cancelled, it opens read-only, with its two lines and net.
        Ui.Raise(lista.fgListado, "OnDoubleClick", EventArgs.Empty)
        Assert.False(lista.Visible)
        Assert.Equal("2", recibo.txtFolio.Text)
        Assert.Equal("Quincena 2", recibo.txtConcepto.Text)
        Assert.Equal(C1.Win.C1InputPanel.Visibility.Visible, recibo.lblCancelado.Visibility)
        Assert.False(recibo.ipDatosGenerales.Enabled)
        Assert.False(recibo.biGuardar.Enabled)
        Assert.False(recibo.biCancelar.Enabled)
        Assert.Equal(3, recibo.fgDes.Rows.Count)
        Assert.Equal("$1,050.00", recibo.txtTotalPagar.Text)

        ' Buscar shows the same list again, with its conditions and results kept.
        recibo.biBuscar.PerformClick()
        Ui.Pump(300)
        Assert.True(lista.Visible)
        Assert.Equal(3, lista.fgCon.Rows.Count)
        Assert.Equal({1, 2}, Folios(lista))
        lista.fgListado.Select(1, 0)
        ' Cloning copies the lines of folio 1 but clears the folio and concept and leaves the form
        ' editable for a new receipt.
        lista.biClonar.PerformClick()
        Assert.False(lista.Visible)
        Assert.Equal("", recibo.txtFolio.Text)
        Assert.Equal("", recibo.txtConcepto.Text)
        Assert.True(recibo.ipDatosGenerales.Enabled)
        Assert.True(recibo.biGuardar.Enabled)
        Assert.Equal("P001-P001", recibo.fgDes.GetData(1, 0))
        recibo.Close()
    End Sub

End Class
