''' <summary>
''' Declares an interface requiring four subs, where only Guardar takes an argument, a DataRow.
''' </summary>
module M_Interfaces
    Interface IForms
        sub AplicarPermisos()
        sub Guardar(ByVal Registre as System.Data.DataRow)
        sub Finalitzar()
        sub Refrescar()     
    End Interface
End Module
