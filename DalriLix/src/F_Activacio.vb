' Activation form for this program's license. Load shows the machine identifier and the locally
' stored license and grace values. B_REST asks JaltaTor's Llicencia_Actualitzar for fresh values
' and puts them in the boxes. B_ACTIVACIO stores the boxes locally, revalidates, and closes both
' this form and VincDe.
Imports M_Comuns_ApplicationException
Imports M_Comuns_BaseDades
Imports M_Comuns_CadenasSQL
Imports M_Comuns_DataFiles
Imports M_Interfaces
Imports System.Data.SqlClient
Imports JaltaTor
Imports System
Imports System.Management
Imports System.Security.Cryptography

Public Class F_Activacio
    Implements M_Interfaces.IForms

    ''' <summary>
    ''' Form that opened this one; it must be set before B_ACTIVACIO is clicked, because that
    ''' handler closes it.
    ''' </summary>
    Public VincDe As Form

    Private Sub F_Activacio_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Call Finalitzar()
    End Sub

    Private Sub F_Activacio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        Call M_Forms.Carregar_Form(Me, Nothing)

        TXT_PRODUCT_KEY.Text = MachineID
        ' The product key and license boxes are read-only, so the license can only be filled by
        ' B_REST; the grace box stays editable.
        TXT_PRODUCT_KEY.Enabled = False
        TXT_LICENSE.Text = Llicencia_loc
        TXT_LICENSE.Enabled = False
        TXT_GRACE.Text = Gracia_loc
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub


    Private Sub B_ACTIVACIO_Click(sender As Object, e As EventArgs) Handles B_ACTIVACIO.Click
        ' Both boxes must be non-empty; otherwise nothing is stored, but both forms still close.
        If Len(TXT_LICENSE.Text) > 0 And Len(TXT_GRACE.Text) > 0 Then
            Call Registrar_en_Local("5333883349634344", TXT_LICENSE.Text, TXT_GRACE.Text, Today, False)
            Dies_Gracia = ValidarLlicencia()
            ' Picks one of two fixed values by whether ValidarLlicencia returned more than zero
            ' grace days; for example, 0 days gives 20120804.
            AZ_5333883349634344 = IIf(Dies_Gracia > 0, 19620328, 20120804)
        End If
        VincDe.Close()
        Me.Close()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        Dispose()
    End Sub

    Public Sub Guardar(Registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar

    End Sub

    Private Sub B_REST_Click(sender As Object, e As EventArgs) Handles B_REST.Click
        Dim Str_Licencia As String = ""
        Dim str_grace As String = ""

        Try
            B_ACTIVACIO.Enabled = False
            B_REST.Enabled = False
            Dim R As Object()
            Dim JG As NS_JaltaTor.I_JaltaTor = New NS_JaltaTor.C_JaltaTor
            Me.Cursor = Cursors.WaitCursor
            ' NZ sends "-" when no local license or grace exists. From the result, element 2 is
            ' taken as the license and element 6 as the grace; if the result is Nothing, the boxes
            ' keep their values.
            R = JG.Llicencia_Actualitzar("5333883349634344", NZ(Llicencia_loc, "-"), MachineID, EquipId, NZ(Gracia_loc, "-"))

            If Not R Is Nothing Then
                Str_Licencia = NZ(R(2), "")
                TXT_LICENSE.Text = Str_Licencia
                str_grace = NZ(R(6), "")
                TXT_GRACE.Text = str_grace
            End If

            B_ACTIVACIO.Enabled = True
            B_REST.Enabled = True
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            B_ACTIVACIO.Enabled = True
            B_REST.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
