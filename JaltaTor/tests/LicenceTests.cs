/*
 * Integration tests run C_JaltaTor against the real licence store. Every test starts with ZALTAREX
 * emptied, seeds rows for this machine through Store, then calls one C_JaltaTor method and checks
 * the returned array or the table afterwards. xUnit builds a new instance for each test, so the
 * constructor and Dispose open, clear and close the connection around each one.
 */
using System;
using System.Data.Odbc;
using JaltaTor.NS_JaltaTor;
using Xunit;

// The licence store is the PostgreSQL database named on line 5 of c:\cospivasp\dalrilix.ini, found
// under the working folder through MONO_IOMAP; the licence service is the refusing stand-in.
public class LicenceTests : IDisposable
{
    const string Aplicacio = "<APPLICATION_CODE>";
    readonly OdbcConnection store = new OdbcConnection(C_JaltaTor.RutaACC("c:\\cospivasp\\dalrilix.ini"));

    public LicenceTests()
    {
        store.Open();
        // The table is cleared before each test rather than after it, so every test starts empty
        // even when an earlier run left rows behind.
        Execute("DELETE FROM ZALTAREX");
    }

    public void Dispose() { store.Dispose(); }

    int Execute(string sql, params object[] values)
    {
        var cmd = store.CreateCommand();
        cmd.CommandText = sql;
        // ODBC binds ? markers by position, so the names stay empty and the values must come in
        // the order of the question marks.
        foreach (var v in values) cmd.Parameters.AddWithValue("", v);
        return cmd.ExecuteNonQuery();
    }

    object Scalar(string sql) { var cmd = store.CreateCommand(); cmd.CommandText = sql; return cmd.ExecuteScalar(); }

    void Store(string licence, string grace, DateTime checkedOn, int tries = 0)
    {
        // The grace string goes to ESTAT and the check date to CONSULTA. RESULTAT and
        // LLICENCIA_ACCEPTADA are always true, and INTENTS defaults to 0.
        Execute("INSERT INTO ZALTAREX (CODI_APLICACIO, EQUIP, LLICENCIA, ESTAT, CONSULTA, RESULTAT, LLICENCIA_ACCEPTADA, INTENTS) VALUES (?, ?, ?, ?, ?, true, true, ?)",
            Aplicacio, Environment.MachineName, licence, grace, checkedOn, tries);
    }

    [Fact]
    public void AnEmptyStoreGivesNoLicenceAndNoGrace()
    {
        var info = (string[])new C_JaltaTor().Gracia();

        Assert.Equal(Environment.MachineName, info[1]);
        // The machine id is MAC-volume serial-processor id, the last two read through the WMI stand-in.
        Assert.Matches("^[0-9A-F]*-[0-9A-F]{8}-[0-9A-F]{8}$", info[2]);
        Assert.Equal("", info[3]);
        Assert.Equal("", info[4]);
        Assert.Equal("0", info[8]);
    }

    [Fact]
    public void AStoredLicenceThatIsNotThisMachinesGivesNoGrace()
    {
        Store("not-this-machine", "31/12/2099", DateTime.Today);

        var info = (string[])new C_JaltaTor().Gracia();

        Assert.Equal("not-this-machine", info[3]);
        Assert.Equal("", info[4]);
    }

    [Fact]
    public void GraciaKeepsOnlyTheNewestRowOfTheMachine()
    {
        Store("older", "01/01/2020", DateTime.Today.AddDays(-3));
        Store("newest", "01/01/2021", DateTime.Today);

        var info = (string[])new C_JaltaTor().Gracia();

        Assert.Equal("newest", info[3]);
        // Gracia is expected to delete the older row, leaving only the one stored today.
        Assert.Equal(1L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM ZALTAREX")));
        Assert.Equal("newest", Scalar("SELECT LLICENCIA FROM ZALTAREX"));
    }

    [Fact]
    public void TheStoreGivesTodayAsTheServerDate()
    {
        Store("x", "", DateTime.Today);
        Assert.Equal(DateTime.Today, new C_JaltaTor().DataServer());
    }

    [Fact]
    public void IncrementarIntentsCountsAFailedAttemptOfThisMachine()
    {
        Store("x", "", DateTime.Today, 2);
        // The call is expected to return 1 and to raise the seeded count from 2 to 3.
        Assert.Equal(1, new C_JaltaTor().IncrementarIntents());
        Assert.Equal(3, Convert.ToInt32(Scalar("SELECT INTENTS FROM ZALTAREX")));
    }

    [Fact]
    public void TheRefusingLicenceServiceGivesNothing()
    {
        I_JaltaTor jalta = new C_JaltaTor();
        Assert.Equal("sense connexio", jalta.Get_DataServer());
        var answer = (string[])jalta.Llicencia_Actualitzar("5333883349634344", "-", "id", "equip", "-");
        // Every element of the returned array must be null.
        Assert.All(answer, Assert.Null);
    }
}
