Module M_Fitxers
    Friend Sub CopiarFitxer(origen As String, desti As String)
        FileCopy(origen, desti)
    End Sub
    Friend Function FitxerExisteix(fitxer As String) As Boolean
        Dim resultat As String
        ' Dir returns "" when nothing matches. A wildcard pattern counts as existing if any file
        ' matches.
        resultat = Dir(fitxer)
        If resultat <> "" Then
            Return True
        Else
            Return False
        End If
    End Function
    Friend Sub EsborrarDirectori(directori As String)
        Dim NomFitxer As String
        ' Dir returns bare file names, so directori must end with a path separator for the Kill
        ' path to be valid. Only files are removed; the folder itself stays.
        NomFitxer = Dir(directori)         ' Retorna el primer arxiu del directori amb l’extensio especificada 
        Do While NomFitxer <> ""        ' Iniciem un bucle
            Kill(directori & NomFitxer)          ' Esborra el primer fitxer
            NomFitxer = Dir()              ' Reasigna la variable NomFitxer amb el seguent nom del directori
        Loop                            ' repetim el proces 
    End Sub
    Friend Sub MoureFitxer(origen As String, desti As String)
        ' The copy runs first, so if it fails the source file is kept.
        FileCopy(origen, desti)
        Kill(origen)
    End Sub
End Module
