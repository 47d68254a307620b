''' <summary>
''' Hosts the application's main MDI window. On load it reads licence data from a JaltaTor object
''' into shared M_Principal state, picks a mode value, and decides whether to run the
''' connect-and-update routine. It then reads the INI file, opens the FPG and FPE stores for the
''' chosen company and loads the form. Menu and toolbar clicks open child forms inside this window,
''' and toolbar buttons reuse the matching menu handlers. Closing the window or using the toolbar
''' exit leads to Sortir, which closes FPE, then FPG, and ends the process.
''' </summary>
Friend Class F_Principal
    Implements M_Interfaces.IForms
    Private Sub M_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Sortir.Click
        Me.Close()
    End Sub
    Private Sub F_Principal_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed
        ' Closing by any route, including M_Sortir's Me.Close, arrives here, so the stores are
        ' always closed and the process ends.
        Sortir()
    End Sub
    Private Sub F_Principal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        Try
            Dim _DadesLicencia() As Object
            ' Runs first so menu visibility is set even if a later step throws.
            AplicarConfiguracioAplicacio()
            DalriLix.M_Principal.RutaLocal = "c:\TalnovioDalriLix\"
            DalriLix.M_Principal.Rutina = Me.Text
            ' Default mode value, kept unless the grace check below yields a positive day count.
            DalriLix.M_Principal.AZ_5333883349634344 = 20120804
            Dim objCospiGest As JaltaTor.NS_JaltaTor.I_JaltaTor = _
            New JaltaTor.NS_JaltaTor.C_JaltaTor()

            _DadesLicencia = objCospiGest.Gracia()

            ' A Nothing result leaves Gracia_loc empty, which skips validation. Otherwise slots 1
            ' to 8 are read, and NZ supplies a fallback for each null slot; for example, a null
            ' slot 8 gives Intents_loc = 0.
            If _DadesLicencia Is Nothing Then
                DalriLix.M_Principal.Gracia_loc = ""
            Else
                DalriLix.M_Principal.EquipId = NZ(_DadesLicencia(1), "")
                DalriLix.M_Principal.MachineID = NZ(_DadesLicencia(2), "")
                DalriLix.M_Principal.Llicencia_loc = NZ(_DadesLicencia(3), "")
                DalriLix.M_Principal.Gracia_loc = NZ(_DadesLicencia(4), "")
                DalriLix.M_Principal.Consulta_loc = CDate(NZ(_DadesLicencia(5), CDate("01/01/2011")))
                DalriLix.M_Principal.Resultat_loc = CBool(NZ(_DadesLicencia(6), 0))
                DalriLix.M_Principal.Llicencia_Acceptada = CBool(NZ(_DadesLicencia(7), False))
                DalriLix.M_Principal.Intents_loc = CInt(NZ(_DadesLicencia(8), 0))
            End If
            If Len(DalriLix.M_Principal.Gracia_loc) > 0 Then
                DalriLix.M_Principal.Dies_Gracia = 0
                ' Reset to 0 first so a stale count never survives if ValidarLlicencia throws.
                DalriLix.M_Principal.Dies_Gracia = ValidarLlicencia()
                ' For example, Dies_Gracia = 5 selects 19620328, and Connectar_Actualitzar then
                ' runs only if CalConnectar returns True. A value of 0 or less selects 20120804,
                ' and it runs unconditionally.
                DalriLix.M_Principal.AZ_5333883349634344 = CLng(IIf(DalriLix.M_Principal.Dies_Gracia > 0, 19620328, 20120804))
                Select Case DalriLix.M_Principal.AZ_5333883349634344
                    Case 19620328
                        If CalConnectar() Then Connectar_Actualitzar()
                    Case Else
                        Connectar_Actualitzar()
                End Select
            Else
                DalriLix.M_Principal.AZ_5333883349634344 = 20120804
            End If
            ' Order matters here: the INI is read before EmpresaFP sets the company path and
            ' before the FPG and FPE stores are opened.
            DalriLix.M_Principal.Llegir_Fitxer_INI()
            DalriLix.M_Principal.Assignar_RutaEmpresa(DalriLix.M_Principal.EmpresaFP)
            DalriLix.M_Principal.Obrir_FPG()
            DalriLix.M_Principal.Obrir_FPE()
            DalriLix.M_Empreses.Assignar_Empresa(DalriLix.M_Principal.EmpresaFP)
            ' Set only after every earlier step has succeeded; the catch block reads this flag.
            DalriLix.M_Principal.Modus_En_Linia = True
            Carregar_Form(Me, Nothing)
            Me.Text = VERSIO
        Catch ex As Exception
            ' Only this ODBC error code switches to offline mode here. For any other exception, if
            ' Modus_En_Linia is True, the error is shown and the application ends.
            If TypeOf ex Is System.Data.Odbc.OdbcException AndAlso CType(ex, System.Data.Odbc.OdbcException).ErrorCode = -2146232009 Then DalriLix.M_Principal.Modus_En_Linia = False
            If Not DalriLix.M_Principal.Modus_En_Linia Then
                Carregar_Form(Me, Nothing)
                Me.Text = VERSIO & ". Modus OFFLINE"
            Else
                MessageBox.Show(ex.ToString & " - " & ex.Message, DalriLix.M_Principal.Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Sortir()
            End If
        End Try
    End Sub
    Friend Sub SetVisible(ByVal ARG As Boolean)
        MyBase.Visible = ARG
    End Sub
    Private Sub M_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Ajuda.Click
        Dim frm As New F_Help
        frm.MdiParent = Me
        frm.Show()
    End Sub
    ''' <summary>
    ''' The IForms members have empty bodies, so these calls do nothing on the main form.
    ''' </summary>
    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
    End Sub
    Private Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
    End Sub
    Private Sub Guardar(ByVal registre As System.Data.DataRow) Implements M_Interfaces.IForms.Guardar
    End Sub
    Private Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
    End Sub
    Private Sub Seleccionar_Empresa(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_Empresa.Click, M_Empreses.Click
        Dim FORM As New F_EmpresaSel
        Tancar_Forms()
        FORM.MdiParent = Me
        FORM.Show()
    End Sub
    Private Sub M_Articles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles M_Articles.Click
        Dim FORM As New F_ArticlesMF
        FORM.MdiParent = Me
        FORM.WindowState = FormWindowState.Maximized
        FORM.Show()
    End Sub

    ''' <summary>
    ''' Closes FPE before FPG, the reverse of the opening order. End then stops the process without
    ''' raising further form events.
    ''' </summary>
    Private Sub Sortir()
        DalriLix.M_Principal.Tancar_FPE()
        DalriLix.M_Principal.Tancar_FPG()
        ' Tanquem l'aplicació del tot
        End
    End Sub
    Private Sub M_Consultes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles M_Consultes.Click
        Dim FORM As New F_ConsultesMF
        FORM.MdiParent = Me
        FORM.WindowState = FormWindowState.Maximized
        FORM.Show()
    End Sub
    Private Sub TSB_Consultes_Click(sender As Object, e As EventArgs) Handles TSB_Consultes.Click
        Call M_Consultes_Click(sender, e)
    End Sub
    Private Sub TSB_Exit_Click(sender As Object, e As EventArgs) Handles TSB_Exit.Click
        Call Sortir()
    End Sub
    Private Sub TSB_Empreses_Click(sender As Object, e As EventArgs) Handles TSB_Empreses.Click
        Call Seleccionar_Empresa(sender, e)
    End Sub
    ''' <summary>
    ''' Sets which menu and toolbar entries are visible. The articles and queries handlers stay
    ''' wired, but they can't be reached while their items are hidden.
    ''' </summary>
    Private Sub AplicarConfiguracioAplicacio()
        M_Articles.Visible = False
        M_Consultes.Visible = False
        TSB_Consultes.Visible = False
        M_Iva.Visible = True
        TSB_IVA.Visible = True
    End Sub
    Private Sub TSB_IVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_IVA.Click
        Call M_Iva_Click(sender, e)
    End Sub
    Private Sub M_Iva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Iva.Click
        Dim FORM As New F_ArticlesIvaMF
        FORM.MdiParent = Me
        FORM.WindowState = FormWindowState.Maximized
        FORM.Show()
    End Sub
End Class
