Imports System.Diagnostics

''' <summary>The start, the settings it reads and the way out.</summary>
<Collection("Programa")>
Public Class StartTests
    Public Sub New()
        ' xUnit builds a new instance for each test, so this runs before every test of the class;
        ' the Programa collection keeps its tests from running in parallel with one another.
        Programa.Reiniciar()
    End Sub

    <Fact>
    Public Sub TheProgramStartsOnlineWithTheCompanyInTheMenuAndNoLicence()
        ' Mono adds a maximized screen's title to it.
        Assert.StartsWith("DalriLix 1.06", Programa.Ui(Function() Programa.Principal.Text))
        Assert.DoesNotContain("OFFLINE", Programa.Ui(Function() Programa.Principal.Text))
        Assert.Equal("01: Empresa U", Programa.Ui(Function() Programa.Principal.M_Empresa.Text))
        Assert.True(M_Principal.Modus_En_Linia)
        Assert.Equal("", M_Principal.Gracia_loc)
        Assert.Equal(20120804L, M_Principal.AZ_5333883349634344)
        Assert.Equal(Environment.MachineName, M_Principal.EquipId)
    End Sub

    <Fact>
    Public Sub ThePriceFormatFollowsTheDecimalsOfTheSettings()
        ' The test rewrites the program's own settings file; the Finally writes the saved text
        ' back and reads it again, so a failed assert still leaves later tests the settings as
        ' they were, with two decimals.
        Dim Ini As String = "c:\TalnovioDalriLix\dalrilix.ini"
        Dim Original As String = IO.File.ReadAllText(Ini)
        Try
            For Each Cas In {New With {.Decimals = "0", .Format = "#,##0"}, New With {.Decimals = "3", .Format = "#,##0.000"}}
                ' Lines are split on LF alone and joined back with LF; the fourth line holds the
                ' decimals, traced here as 0 giving #,##0 and 3 giving #,##0.000.
                Dim Linies = Original.Split({vbLf}, StringSplitOptions.None)
                Linies(3) = Cas.Decimals
                IO.File.WriteAllText(Ini, String.Join(vbLf, Linies))
                M_Principal.Llegir_Fitxer_INI()
                Assert.Equal(Cas.Format, M_Principal.Format_Preu)
            Next
        Finally
            IO.File.WriteAllText(Ini, Original)
            M_Principal.Llegir_Fitxer_INI()
        End Try
        Assert.Equal("#,##0.00", M_Principal.Format_Preu)
    End Sub

    <Fact>
    Public Sub DatesAreWrittenForFoxProAndForTheHashForm()
        ' The text date is read day first, so 05/03/2024 becomes DATE(2024,3,5); a blank and the
        ' 30/12/1899 zero date both give the empty date {}, while DataSql writes month first
        ' between hashes.
        Assert.Equal("DATE(2024,3,5)", M_Principal.DataSqlVFP("05/03/2024"))
        Assert.Equal("{}", M_Principal.DataSqlVFP(" "))
        Assert.Equal("{}", M_Principal.DataSqlVFP("30/12/1899 0:00:00"))
        Assert.Equal("#3/5/2024#", M_Principal.DataSql(#3/5/2024#))
        ' DATE(y,m,d) as DataSqlVFP writes it runs on the data's database.
        Assert.Equal(#3/5/2024#, CDate(Programa.Executar(Programa.Dades("01"), "SELECT " & M_Principal.DataSqlVFP("05/03/2024"))))
    End Sub

    <Fact>
    Public Sub TheProgramStartsOfflineWhenTheDataCannotBeReached()
        ' A data folder that does not exist goes into the copied settings, so the program can only
        ' start with OFFLINE in its title.
        Using Programa As New Execucio("C:\NOEXISTEIX\")
            Assert.NotNull(Programa.Finestra("DalriLix 1.06. Modus OFFLINE"))
        End Using
    End Sub

    <Fact>
    Public Sub MenuSortirEndsTheProgram()
        Using Programa As New Execucio(Nothing)
            Assert.NotNull(Programa.Finestra("DalriLix 1.06"))
            ' Alt+X goes to the window through xdotool on this run's own display; the process then
            ' has 20 seconds to end with exit code 0.
            Programa.Xdotool("key alt+x")
            Assert.True(Programa.Proces.WaitForExit(20000))
            Assert.Equal(0, Programa.Proces.ExitCode)
        End Using
    End Sub
End Class

''' <summary>
''' DalriLix.exe in a working folder and on an X display of its own, as the start command runs it.
''' </summary>
Public Class Execucio
    Implements IDisposable
    Private ReadOnly Xvfb As Process
    Private ReadOnly Display As String
    Public ReadOnly Proces As Process

    Public Sub New(RutaDades As String)
        ' Each instance gets a fresh temporary folder named from a GUID without hyphens, so
        ' programs started by different tests never share settings files.
        Dim Carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "dalrilix-" & Guid.NewGuid().ToString("N"))
        Dim Base As String = AppDomain.CurrentDomain.BaseDirectory
        For Each Fitxer In IO.Directory.GetFiles(IO.Path.Combine(Base, "c:"), "*", IO.SearchOption.AllDirectories)
            ' Cutting the base folder off each path keeps the part from the c: folder on, so the
            ' copy keeps its layout and the settings file lands where the ini path below looks for
            ' it.
            Dim Desti = Carpeta & "/" & Fitxer.Substring(Base.Length)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Desti))
            IO.File.Copy(Fitxer, Desti)
        Next
        If RutaDades IsNot Nothing Then
            Dim Ini As String = Carpeta & "/c:/TalnovioDalriLix/dalrilix.ini"
            Dim Linies = IO.File.ReadAllLines(Ini)
            Linies(0) = RutaDades
            IO.File.WriteAllLines(Ini, Linies)
        End If
        ' With -displayfd 1, Xvfb picks a free display number and writes it to standard output;
        ' reading that line waits until the server is up.
        Xvfb = Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 -screen 0 1024x768x24") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Display = ":" & Xvfb.StandardOutput.ReadLine().Trim()
        ' The program runs from the output folder but with the copy as working directory, and
        ' DISPLAY is set only for this child process.
        Dim Inici As New ProcessStartInfo("mono", """" & IO.Path.Combine(Base, "DalriLix.exe") & """") With {.WorkingDirectory = Carpeta, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Inici.EnvironmentVariables("DISPLAY") = Display
        Proces = Process.Start(Inici)
    End Sub

    ''' <summary>The program's window with exactly this title, waited for up to a minute.</summary>
    Public Function Finestra(Titol As String) As String
        ' 120 tries half a second apart give about a minute; the title goes into a regular
        ' expression anchored at both ends, and only the first window id found is returned.
        For i As Integer = 1 To 120
            Dim Trobades = Xdotool("search --name ""^" & Titol & "$""")
            If Trobades <> "" Then Return Trobades.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)(0)
            Threading.Thread.Sleep(500)
        Next
        Return Nothing
    End Function

    Public Function Xdotool(Arguments As String) As String
        Dim Inici As New ProcessStartInfo("xdotool", Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Inici.EnvironmentVariables("DISPLAY") = Display
        Using P = Process.Start(Inici)
            ' The output is read to the end before waiting, so xdotool can't block on a full pipe;
            ' a search that finds nothing comes back as an empty string.
            Dim Sortida = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
            Return Sortida.Trim()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The program may already have ended, as after Sortir; Xvfb goes last, after the program
        ' that draws on its display.
        If Not Proces.HasExited Then Proces.Kill()
        Xvfb.Kill()
    End Sub
End Class
