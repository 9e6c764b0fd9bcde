' Holds application-wide state (server name, user id, concept map and a company table) and the
' helpers that use it. DbConn builds a connection to strServidor, taking the rest of the string
' from the "ant" configuration entry, while DbTech uses the "techdb" entry; both return an open
' connection or Nothing. ObtieneConceptos reads perception and deduction types through DbConn into
' mapConceptos, and NumeroALetra spells an amount out in words.
Imports System.Collections.Specialized
Imports System.Data.SqlClient

Module modZenlaLix
    Public strServidor As String = ""
    Public strUsrId As String = ""
    Public mapConceptos As New ListDictionary
    Public dtRazonesSociales As DataTable

    ''' <summary>
    ''' The caller owns the returned open connection and must close it; Nothing means failure,
    ''' already reported to the user in a message box.
    ''' </summary>
    Function DbConn() As SqlConnection
        If Len(strServidor) <> 0 Then

            Dim dbConexion As New SqlConnection("data source=" & _
                                               strServidor & ";" & _
                                               ConfigurationManager.ConnectionStrings("ant").ConnectionString)
            Try
                dbConexion.Open()
            Catch objError As SqlException
                MessageBox.Show("No se puede conectar a la base de datos " & _
                                            "debido a la siguiente causa: " & _
                                            objError.Message, "Error de conexión", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End Try

            Return dbConexion

        Else

            MessageBox.Show("Imposible conectarse a la base de datos", "Error de conexión", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
    End Function

    Function DbTech() As SqlConnection
        ' Unlike DbConn, failure here is silent: a SqlException just yields Nothing.
        Dim dbConexion As New SqlConnection(ConfigurationManager.ConnectionStrings("techdb").ConnectionString)
        Try
            dbConexion.Open()
        Catch objError As SqlException
            Return Nothing
        End Try

        Return dbConexion
    End Function

    Sub ObtieneConceptos()
        Dim dbConexion As SqlConnection = DbConn()
        If dbConexion IsNot Nothing Then
            Dim cmdConsulta As New SqlCommand
            cmdConsulta.Connection = dbConexion

            Dim rsDatos As SqlDataReader

            Dim strSQL As String = ""

            'Tenemos que obtener los conceptos que se guardaron en la BD
            strSQL = "SELECT ('P'+ntp_clave+'-'+ntp_clave_empresa) AS clave, ('P - ' + ntp_descripcion) AS descripcion FROM nomina_tipo_percepcion "
            ' Perceptions get a 'P' prefix and deductions a 'D', so keys from the two tables stay
            ' distinct; for example, clave 001 with company 2 becomes P001-2.
            strSQL += "UNION ALL "
            strSQL += "SELECT ('D'+ntd_clave+'-'+ntd_clave_empresa) AS clave, ('D - ' + ntd_descripcion) AS descripcion FROM nomina_tipo_deduccion"

            cmdConsulta.CommandText = strSQL

            Try
                rsDatos = cmdConsulta.ExecuteReader
                While rsDatos.Read()
                    ' ListDictionary.Add throws on a repeated key, which jumps to the Catch and
                    ' leaves the map partly filled.
                    mapConceptos.Add(rsDatos("clave"), rsDatos("descripcion"))
                End While

                rsDatos.Close()

            Catch ex As Exception
                MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            dbConexion.Close()

        End If

    End Sub


    Function NumeroALetra(dblMontoTotal As Double, intMonIdioma As Integer) As String
        If IsNumeric(dblMontoTotal) Then
            Dim objN2T As New clsNum2Text()
            Dim obj As New clsNumALetra()
            Dim strOut As String = ""

            ' Case 1 writes pesos with the cents as a fraction and an M.N. suffix, and case 2
            ' writes dollars and cents; any other code falls through to an empty string.
            Select Case intMonIdioma
                Case 1
                    obj.MascaraSalidaDecimal = "00/100 M.N."
                    obj.SeparadorDecimalSalida = "PESO"
                    obj.ApocoparUnoParteEntera = True
                    Return UCase(obj.ToCustomCardinal(dblMontoTotal))
                Case 2
                    Return UCase(objN2T.ReturnWordsFromNumber(dblMontoTotal, "DOLLARS", "CENTS"))
            End Select

        End If

        Return ""
    End Function

End Module
