''' <summary>The data-entry behaviour that M_Forms gives the screens, on Tarifa's controls.</summary>
<Collection("Programa")>
Public Class FormsTests
    Public Sub New()
        Programa.Reiniciar()
    End Sub

    <Fact>
    Public Sub TheFocusedInputIsHighlightedUntilItLosesTheFocus()
        ' Alt+T opens F_ArticlesMF, whose date box, numeric box and combo all get the shared
        ' data-entry behaviour.
        Programa.Drecera(Keys.Alt Or Keys.T)
        Dim P = Programa.Pantalla(Of F_ArticlesMF)()
        For Each Control As Control In {P.DT_Inici, P.TXTN_PORC, P.CMB_GRUP}
            ' The focus events are called directly by reflection. Each kind of control turns
            ' PaleVioletRed on focus and back to White on leaving.
            Programa.Cridar(Control, "OnGotFocus", EventArgs.Empty)
            Assert.Equal(Color.PaleVioletRed, Programa.Ui(Function() Control.BackColor))
            Programa.Cridar(Control, "OnLostFocus", EventArgs.Empty)
            Assert.Equal(Color.White, Programa.Ui(Function() Control.BackColor))
        Next
    End Sub

    <Fact>
    Public Sub ANumericBoxTakesDigitsASignFirstAndAPercentLast()
        Programa.Drecera(Keys.Alt Or Keys.T)
        Dim P = Programa.Pantalla(Of F_ArticlesMF)()
        ' Tecla makes TXTN_PORC the active control and sets its text and caret. It then sends the
        ' key to the form's OnKeyPress and returns True when the key was let through, that is not
        ' Handled.
        Dim Tecla = Function(Text As String, Posicio As Integer, Lletra As Char) As Boolean
                        Return Programa.Ui(Function()
                                               P.ActiveControl = P.TXTN_PORC
                                               P.TXTN_PORC.Text = Text
                                               P.TXTN_PORC.SelectionStart = Posicio
                                               Dim e As New KeyPressEventArgs(Lletra)
                                               P.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(P, {e})
                                               Return Not e.Handled
                                           End Function)
                    End Function
        ' The cases show the rules. Digits and a comma pass and a letter does not. A "%" passes
        ' only at the end and only once. A "-" passes only at position 0 and only once. Backspace,
        ' ChrW(8), passes.
        Assert.True(Tecla("12", 2, "5"c))
        Assert.False(Tecla("12", 2, "a"c))
        Assert.True(Tecla("12", 2, ","c))
        Assert.True(Tecla("12", 2, "%"c))
        Assert.False(Tecla("12%", 3, "%"c))
        Assert.False(Tecla("12", 1, "%"c))
        Assert.True(Tecla("12", 0, "-"c))
        Assert.False(Tecla("12", 1, "-"c))
        Assert.False(Tecla("-12", 0, "-"c))
        Assert.True(Tecla("12", 2, ChrW(8)))
    End Sub
End Class
