' Cancels a payroll receipt inside one database transaction. It first marks the receipt row as
' cancelled, then reads the signing settings of the selected document type. For each settings row
' it builds a PFX file from the stored certificate and key and sends it to the CFDI web service
' client to cancel the fiscal folio. The status change is committed only after the loop finishes
' without error; every failure path closes the reader, rolls back, closes the connection and shows
' a message. Closing the form also closes the receipt list form if that form has been created.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmReciboNomina
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses the combo's document type, dblFolio, strRfc and strFolioFiscal from the form. The
    ''' method keeps the database and the remote cancellation in step by holding the transaction
    ''' open across the web calls.
    ''' </summary>
    Private Sub Cancelar()
        ' If DbConn returns Nothing, the method ends at once and shows no message.
        Dim sqlConn As SqlConnection = DbConn()
        If Not IsNothing(sqlConn) Then
            ' The transaction keeps the status update uncommitted until every web cancellation has
            ' succeeded, so a failed remote call leaves the receipt active.
            Dim sqlTrans As SqlTransaction = sqlConn.BeginTransaction
            Dim sqlCmd As New SqlCommand
            sqlCmd.Connection = sqlConn
            sqlCmd.Transaction = sqlTrans
            Dim strSql As String = ""
            strSql = "UPDATE nomina_recibo "
            strSql = strSql & "SET "
            strSql = strSql & "nrec_estatus = 0 "
            strSql = strSql & "WHERE "
            strSql = strSql & "tipdoc_id = @tipdoc_id AND "
            strSql = strSql & "nrec_folio = @nrec_folio"
            sqlCmd.CommandText = strSql
            ' Concatenating with "" turns the combo's Object value into a String parameter.
            sqlCmd.Parameters.AddWithValue("@tipdoc_id", "" & cmbTipoDocumento.SelectedValue)
            sqlCmd.Parameters.AddWithValue("@nrec_folio", dblFolio)
            Try
                ' Any result is discarded. If no row matches the type and folio, nothing is raised
                ' and the method still goes on to the remote cancellation.
                sqlCmd.ExecuteScalar()
            Catch ex As Exception
                sqlTrans.Rollback()
                sqlConn.Close()
                MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try

            'ESTATUS DE CANCELACION DEL COMPROBANTE CON EL CLIENTE
            strSql = "SELECT "
            strSql = strSql & "tipdocide_ruta_clave, "
            strSql = strSql & "tipdocide_ruta_certificado, "
            strSql = strSql & "tipdocide_password_clave "
            strSql = strSql & "FROM "
            strSql = strSql & "tipo_documento_ide "
            strSql = strSql & "WHERE "
            strSql = strSql & "tipdoc_id = @tipdoc_id"
            sqlCmd.CommandText = strSql
            ' The same command object is reused, so the UPDATE's two parameters are cleared before
            ' the single SELECT parameter is added again.
            sqlCmd.Parameters.Clear()
            sqlCmd.Parameters.AddWithValue("@tipdoc_id", "" & cmbTipoDocumento.SelectedValue)

            Dim sqlReader As SqlDataReader = Nothing
            Try
                sqlCmd.ExecuteScalar()
                sqlReader = sqlCmd.ExecuteReader
                ' If no settings row exists for the type, the loop body never runs and the update
                ' is committed without any web call. With several rows, each one triggers its own
                ' cancellation and overwrites the same PFX file.
                While sqlReader.Read
                    Dim cert As New Chilkat.Cert
                    Dim success As Boolean = cert.LoadFromFile(sqlReader("tipdocide_ruta_certificado"))
                    If success = False Then
                        sqlReader.Close()
                        sqlTrans.Rollback()
                        sqlConn.Close()
                        MessageBox.Show("No se pudo obtener el certificado para cancelar el documento digital", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                    ' Two ways to get a PFX: a certificate file that already holds its key is
                    ' exported as is; otherwise the separate encrypted key file is attached first.
                    If cert.HasPrivateKey() Then
                        Dim includeCertChain As Boolean = True
                        ' The stored key password also protects the exported PFX, and the same
                        ' value is later sent to the service.
                        success = cert.ExportToPfxFile(Application.StartupPath & "\myCert.pfx", sqlReader("tipdocide_password_clave"), includeCertChain)
                        If success = False Then
                            sqlReader.Close()
                            sqlTrans.Rollback()
                            sqlConn.Close()
                            MessageBox.Show("No se pudo crear el archivo pfx para cancelar el documento digital", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If

                        Dim clienteCFDI As New wsEdicomCFDI.CFDiClient
                        Dim vFichero As FileStream
                        vFichero = File.Open((Application.StartupPath & "\myCert.pfx"), FileMode.Open, FileAccess.Read)
                        ' Convert.ToInt32 throws for a file larger than Int32.MaxValue bytes, and
                        ' the outer Catch handles that.
                        Dim vTamanoDelFichero As Integer = Convert.ToInt32(vFichero.Length)
                        ' VB arrays take an upper bound, so a 2,048-byte file gives
                        ' vArrayDeBytes(2047), exactly 2,048 elements.
                        Dim vArrayDeBytes(vTamanoDelFichero - 1) As Byte
                        vFichero.Read(vArrayDeBytes, 0, vTamanoDelFichero)
                        vFichero.Close()
                        Try
                            ' The RFC loses dashes and spaces before sending: "ABC-010203 XY1"
                            ' becomes "ABC010203XY1".
                            clienteCFDI.cancelaCFDi(ConfigurationManager.AppSettings("PacUsuarioCancelacion"), ConfigurationManager.AppSettings("PacPassword"), Replace(Replace(strRfc, "-", ""), " ", ""), strFolioFiscal, vArrayDeBytes, sqlReader("tipdocide_password_clave"))
                        Catch ex As Exception
                            sqlReader.Close()
                            sqlTrans.Rollback()
                            sqlConn.Close()
                            MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End Try
                    Else
                        Dim pkey As New Chilkat.PrivateKey
                        ' The key file is read as encrypted PKCS#8, and it is opened with the same
                        ' stored password.
                        success = pkey.LoadPkcs8EncryptedFile(sqlReader("tipdocide_ruta_clave"), sqlReader("tipdocide_password_clave"))

                        If success = False Then
                            sqlReader.Close()
                            sqlTrans.Rollback()
                            sqlConn.Close()
                            MessageBox.Show("No se pudo obtener la clave privada para cancelar el documento digital", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If

                        ' Binding the key to the certificate lets the export below include the
                        ' private key in the PFX.
                        success = cert.SetPrivateKey(pkey)

                        If success = False Then
                            sqlReader.Close()
                            sqlTrans.Rollback()
                            sqlConn.Close()
                            MessageBox.Show("No se pudo ligar la llave privada al certificado para cancelar el documento digital", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If

                        Dim includeCertChain As Boolean = True
                        success = cert.ExportToPfxFile(Application.StartupPath & "\myCert.pfx", sqlReader("tipdocide_password_clave"), includeCertChain)
                        If success = False Then
                            sqlReader.Close()
                            sqlTrans.Rollback()
                            sqlConn.Close()
                            MessageBox.Show("No se pudo crear el archivo pfx para cancelar el documento digital", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If

                        Dim clienteCFDI As New wsEdicomCFDI.CFDiClient
                        Dim vFichero As FileStream
                        vFichero = File.Open((Application.StartupPath & "\myCert.pfx"), FileMode.Open, FileAccess.Read)
                        Dim vTamanoDelFichero As Integer = Convert.ToInt32(vFichero.Length)
                        Dim vArrayDeBytes(vTamanoDelFichero - 1) As Byte
                        vFichero.Read(vArrayDeBytes, 0, vTamanoDelFichero)
                        vFichero.Close()
                        Try
                            clienteCFDI.cancelaCFDi(ConfigurationManager.AppSettings("PacUsuarioCancelacion"), ConfigurationManager.AppSettings("PacPassword"), Replace(Replace(strRfc, "-", ""), " ", ""), strFolioFiscal, vArrayDeBytes, sqlReader("tipdocide_password_clave"))
                        Catch ex As Exception
                            ' Only this branch retries with the asynchronous operation when the
                            ' synchronous call throws. The retry is waited for, and rollback
                            ' happens only if it also fails.
                            Try
                                ' GetAwaiter().GetResult() blocks the UI thread until the task
                                ' ends, so the task's exception is caught here like a synchronous
                                ' one.
                                clienteCFDI.cancelaCFDiAsync(ConfigurationManager.AppSettings("PacUsuarioCancelacion"), ConfigurationManager.AppSettings("PacPassword"), Replace(Replace(strRfc, "-", ""), " ", ""), strFolioFiscal, vArrayDeBytes, sqlReader("tipdocide_password_clave")).GetAwaiter().GetResult()
                            Catch ex1 As Exception
                                sqlReader.Close()
                                sqlTrans.Rollback()
                                sqlConn.Close()
                                MessageBox.Show("Ocurrió el siguiente error: '" & ex1.Message & "'.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return
                            End Try
                        End Try
                    End If
                End While
                ' The reader must be closed before the Commit below, because the connection cannot
                ' commit while a reader is open on it.
                sqlReader.Close()
            Catch ex As Exception
                ' This catches reader, file and conversion errors from anywhere in the loop. The
                ' reader is closed first: a transaction cannot roll back while it is open.
                If sqlReader IsNot Nothing Then sqlReader.Close()
                sqlTrans.Rollback()
                sqlConn.Close()
                MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'.", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try

            ' The label and button are updated before Commit. A Commit error would leave the form
            ' showing the receipt as cancelled.
            lblCancelado.Visibility = C1.Win.C1InputPanel.Visibility.Visible
            biCancelar.Enabled = False
            sqlTrans.Commit()
            sqlConn.Close()

            MessageBox.Show("El recibo se canceló correctamente!", "RECIBO CANCELADO", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If
    End Sub

    Private Sub frmReciboNomina_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Testing the My.Forms backing field avoids reading the default-instance property, which
        ' would create a new list form just to close it.
        If Not (My.Forms.m_frmReciboNominaListado Is Nothing) Then
            frmReciboNominaListado.Close()
        End If
    End Sub

End Class
