' Shows a modal login at startup and, only when it returns OK, loads the payroll concept catalogue
' into the shared module; otherwise the application exits. Each ribbon button opens a new employee
' or payroll-receipt child window inside this MDI container.
Imports System.Data.SqlClient

Public Class mdiZenlaLix
    Private Sub mdiZenlaLix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim frmLoginTmp As New frmLogin()
        frmLoginTmp.ShowDialog()

        If frmLoginTmp.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.BringToFront()
            Call Inicializar()
        Else
            Application.Exit()
        End If
    End Sub

    Private Sub Inicializar()
        ' Fills modZenlaLix.mapConceptos; this needs strServidor to be non-empty by now.
        Call modZenlaLix.ObtieneConceptos()
    End Sub

    Private Sub rbtnEmpleados_Click(sender As Object, e As EventArgs) Handles rbtnEmpleados.Click
        Dim frmEmpleadosTmp As New frmEmpleados()
        frmEmpleadosTmp.MdiParent = Me
        frmEmpleadosTmp.Show()
    End Sub

    Private Sub rbtnRecibos_Click(sender As Object, e As EventArgs) Handles rbtnRecibos.Click
        Dim frmReciboNominaTmp As New frmReciboNomina()
        frmReciboNominaTmp.MdiParent = Me
        frmReciboNominaTmp.Show()
    End Sub


End Class
