Imports System.Reflection

''' <summary>
''' Drives the program's screens as a user does: answers its message boxes by clicking the button
''' with the given text, after reading their text, and lets the screen process its messages.
''' </summary>
Module Ui
    Private Const Campos As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Runs the action while answering each message box it raises, in order, with the next of the
    ''' given button texts ("Yes", "No", "OK"); a box beyond them is answered with its first button.
    ''' Returns each box as "caption|text".
    ''' </summary>
    Function Answering(respuestas As String(), accion As Action) As List(Of String)
        Dim vistos As New List(Of String)
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                        vistos.Add(f.Text & "|" & CStr(f.GetType().GetField("msgbox_text", Campos).GetValue(f)))
                        Dim botones As Button() = f.GetType().GetField("buttons", Campos).GetValue(f)
                        Dim boton = botones.First(Function(b) b IsNot Nothing)
                        If vistos.Count <= respuestas.Length Then
                            boton = botones.First(Function(b) b IsNot Nothing AndAlso b.Text = respuestas(vistos.Count - 1))
                        End If
                        boton.PerformClick()
                    End If
                Next
            End Sub
        reloj.Start()
        Try
            accion()
            Pump(100)
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
        Return vistos
    End Function

    ''' <summary>Lets the screens process their pending messages for the given milliseconds.</summary>
    Sub Pump(ms As Integer)
        Dim fin = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < fin
    End Sub

    ' A click on a cell of a grid (rows of 20 pixels, the first shown on top), as the mouse gives it.
    Sub Clic(grid As Control, fila As Integer, x As Integer)
        Raise(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, fila * 20 + 5, 0))
    End Sub

    ''' <summary>
    ''' Types a value into a grid cell as the keyboard does: the first key opens the cell's editor
    ''' (unless BeforeEdit refuses it) and Enter ends the edit. False when no editor opened.
    ''' </summary>
    Function Escribe(grid As C1.Win.C1FlexGrid.C1FlexGrid, fila As Integer, col As Integer, texto As String) As Boolean
        grid.Select(fila, col)
        Raise(grid, "OnKeyPress", New KeyPressEventArgs(texto(0)))
        Dim editor = grid.Controls.OfType(Of TextBox)().FirstOrDefault(Function(c) c.Visible)
        If editor Is Nothing Then Return False
        editor.Text = texto
        Raise(editor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Return True
    End Function

    ''' <summary>Picks a text from a DataMap cell's list (F2 opens it, Enter ends the edit).</summary>
    Function Elige(grid As C1.Win.C1FlexGrid.C1FlexGrid, fila As Integer, col As Integer, texto As String) As Boolean
        grid.Select(fila, col)
        Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Dim lista = grid.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.Visible)
        If lista Is Nothing Then Return False
        lista.SelectedIndex = lista.Items.IndexOf(texto)
        Raise(lista, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Return True
    End Function

    ''' <summary>Calls a protected On... method of a control, as the control does for a user's action.</summary>
    Sub Raise(control As Object, metodo As String, e As EventArgs)
        control.GetType().GetMethod(metodo, Campos Or BindingFlags.Public).Invoke(control, {e})
    End Sub
End Module
