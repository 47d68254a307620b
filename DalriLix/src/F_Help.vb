''' <summary>
''' Shows the version and opens the licence activation.
''' </summary>
Public Class F_Help
    Implements M_Interfaces.IForms

    Private Sub F_Help_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carregar_Form(Me, Nothing)
        L_VERSIO.Text = VERSIO
    End Sub

    Private Sub B_ACTIVACIO_Click(sender As Object, e As EventArgs) Handles B_ACTIVACIO.Click
        Dim frm As New F_Activacio
        ' F_Activacio closes this window after activating.
        frm.VincDe = Me
        ' The activation form gets the same MDI parent, so it opens inside the main window beside
        ' this one rather than as a separate window.
        frm.MdiParent = Me.MdiParent
        frm.Show()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
    End Sub

    ''' <summary>
    ''' This form keeps no fields or data of its own, so there is nothing to release here.
    ''' </summary>
    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
    End Sub

    Public Sub Guardar(Registre As DataRow) Implements M_Interfaces.IForms.Guardar
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
    End Sub
End Class
