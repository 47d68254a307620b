/*
 * Checks this machine's licence against a local Jet database and a remote REST service. A hardware
 * identifier is built from the first listed adapter's MAC, drive C's volume serial and the
 * processor id. It becomes a licence key through XOR with the application code and Base64, and
 * Gracia compares that key with the newest stored row for this machine name. Database methods
 * share one static connection: ObrirAcc opens it from a path on an INI file's fifth line, and
 * TancarAcc closes it before each normal return. The licence HTTP methods copy XML element text
 * into string arrays, leaving slot 0 unset.
 */
using System;
using System.IO;
using System.Data;
using System.Data.OleDb;
using System.Text;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Xml;
using System.Net;
using System.Security.Cryptography;
using System.Management;
using System.Net.NetworkInformation;

namespace JaltaTor.NS_JaltaTor
{
/// <summary>
/// Command, reader and SQL text live on each instance, while the connection CG is static and so
/// shared by all instances.
/// </summary>
public class C_JaltaTor : I_JaltaTor
{
    private string Versio;
    /// <summary>
    /// Jet 4.0 OLE DB connection string prefix carrying the database password; ObrirAcc appends the
    /// file path straight after "Data Source=", so the path must come last.
    /// </summary>
    private const string String_ACC = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=";
    /// <summary>
    /// RutaACC reads this INI file, and only its fifth line matters: it must hold the database file
    /// path.
    /// </summary>
    private const string RutaINI = "c:\\cospivasp\\dalrilix.ini";
    /// <summary>
    /// Used as the CODI_APLICACIO filter in Gracia's select and delete, and, repeated, as the XOR
    /// key in ClauLlicencia.
    /// </summary>
    private const string Codi_WelnoriaGest = "<APPLICATION_CODE>";
    private const string URL_Api = "http://www.licensing.example/apps/index.php/rest/";
    /// <summary>
    /// TancarAcc closes and disposes this connection but leaves the reference set, so callers test
    /// both null and State before reopening.
    /// </summary>
    public static OleDbConnection CG;
    /// <summary>
    /// Each database method overwrites these command, reader and SQL fields on every call; DR is
    /// set to null once its reader is closed.
    /// </summary>
    private OleDbCommand CMDR;
    private OleDbDataReader DR;
    private string SQL;
    /// <summary>
    /// Holds the ESTAT of the newest row read by the last Gracia call, even when the stored licence
    /// did not match; empty until then.
    /// </summary>
    private string BD_Gracia;
    private OleDbCommand CMD;

    public C_JaltaTor()
    {
        Versio = "1.06";
        BD_Gracia = "";
    }

    /// <summary>
    /// Returns a string[9] boxed as object: [1] machine name, [2] hardware id, [3] stored licence,
    /// [4] ESTAT only when the stored licence equals the key computed here, [5] CONSULTA, [6]
    /// RESULTAT, [7] LLICENCIA_ACCEPTADA, [8] INTENTS; [0] stays null.
    /// </summary>
    public object Gracia()
    {
        string LLicenciaBD;
        int Insert;
        string GraciaBD;
        string Equip;
        string ValorIdentificador;
        string Llicencia;
        string[] Llicencia_Info = new string[9];
        GraciaBD = "";
        Equip = "";
        Insert = 0;
        LLicenciaBD = "";
        Equip = NomEquip();
        Llicencia_Info[1] = Equip;
        ValorIdentificador = ClauHW();
        Llicencia_Info[2] = ValorIdentificador;
        // Key expected for this hardware; it is compared below with the stored LLICENCIA using a
        // binary, case-sensitive CompareString.
        Llicencia = ClauLlicencia(ValorIdentificador);
        bool Llicencia_trobada = false;

        // Reopens when the static connection is missing or was closed by an earlier TancarAcc;
        // ObrirAcc builds a fresh connection object each time.
        if (CG != null)
        {
            if (CG.State != ConnectionState.Open)
            {
                ObrirAcc();
            }
        }
        else
        {
            ObrirAcc();
        }

        // Sorting by CONSULTA descending makes the first row read the one that counts, and every
        // later row for this machine and application is treated as stale.
        SQL = "SELECT * FROM ZALTAREX " + " WHERE CODI_APLICACIO = '" + Codi_WelnoriaGest + "'" + " AND EQUIP = ?" + " ORDER BY CONSULTA DESC";

        CMDR = CG.CreateCommand();
        CMDR.CommandText = SQL;
        // OleDb binds ? placeholders by position, not by name, so parameters must be added in the
        // order the placeholders appear.
        CMDR.Parameters.AddWithValue("@EQUIP", Equip);
        DR = CMDR.ExecuteReader();

        while (DR.Read())
        {
            // Each later row triggers a delete keyed on machine name and that row's LLICENCIA,
            // removing every row of this application matching both; Insert keeps the count from
            // the last delete.
            if (Llicencia_trobada == true)
            {
                SQL = "DELETE * FROM ZALTAREX WHERE CODI_APLICACIO = '" + Codi_WelnoriaGest + "' AND EQUIP = ? AND LLICENCIA = ?";
                CMD = CG.CreateCommand();
                CMD.CommandText = SQL;
                CMD.Parameters.AddWithValue("@EQUIP", Equip);
                CMD.Parameters.AddWithValue("@LLICENCIA", Conversions.ToString(DR["LLICENCIA"]));
                Insert = CMD.ExecuteNonQuery();
            }
            else
            {
                // Only the first, newest row reaches this branch.
                BD_Gracia = DR["ESTAT"].ToString();
                LLicenciaBD = DR["LLICENCIA"].ToString();
                Llicencia_Info[3] = LLicenciaBD;
                // A mismatch blanks only the status returned in slot 4; slots 3 and 5 to 8 are
                // still filled from the row.
                if (Operators.CompareString(Llicencia, LLicenciaBD, false) == 0)
                {
                    GraciaBD = BD_Gracia;
                }
                else
                {
                    GraciaBD = "";
                }

                Llicencia_Info[5] = DR["CONSULTA"].ToString();
                Llicencia_Info[6] = DR["RESULTAT"].ToString();
                Llicencia_Info[7] = DR["LLICENCIA_ACCEPTADA"].ToString();
                Llicencia_Info[8] = DR["INTENTS"].ToString();
                Llicencia_trobada = true;
            }
        }

        DR.Close();
        DR = null;

        // With no row for this machine, slot 5 stays null, while result, accepted flag and
        // attempts read as "0".
        if (Llicencia_trobada == false)
        {
            Llicencia_Info[3] = "";
            GraciaBD = "";
            Llicencia_Info[5] = null;
            Llicencia_Info[6] = "0";
            Llicencia_Info[7] = "0";
            Llicencia_Info[8] = "0";
        }

        TancarAcc();
        Llicencia_Info[4] = GraciaBD;
        return Llicencia_Info;
    }

    /// <summary>
    /// Sends a GET with basic credentials. It returns the text of the first element reached, null
    /// if none is reached, or "sense connexio" when no response arrives or a WebException is
    /// caught.
    /// </summary>
    public string Get_DataServer()
    {

        string Connexio = null;
        HttpWebRequest webRequest = null;
        HttpWebResponse webResponse = null;
        var radUrl = "http://www.licensing.example/apps/index.php/rest/dataservidor";
        var Url = new Uri(radUrl);
        try
        {
            webRequest = (HttpWebRequest)WebRequest.Create(Url);
            // Allows up to 4 redirects. MaximumResponseHeadersLength is counted in kilobytes, so
            // headers over 4 KB fail, and Timeout is in milliseconds, 60 s here.
            webRequest.MaximumAutomaticRedirections = 4;
            webRequest.MaximumResponseHeadersLength = 4;
            webRequest.UserAgent = "REST API";
            webRequest.KeepAlive = false;
            webRequest.Timeout = 60000;
            // CredentialCache ties the basic credentials to this URI and scheme, so they are
            // offered when the server challenges for basic authentication.
            var cache = new CredentialCache();
            cache.Add(Url, "basic", new NetworkCredential("<API_USER>", "<API_PASSWORD>"));
            webRequest.Credentials = cache;
            // GetResponse throws WebException for error status codes, which the catch below
            // reports on the console.
            webResponse = (HttpWebResponse)webRequest.GetResponse();
            if (webRequest.HaveResponse == true && webResponse != null)
            {
                var xmlReader = new XmlTextReader(webResponse.GetResponseStream());
                // With no resolver, DTDs or external entities named in the reply are not fetched.
                xmlReader.XmlResolver = null;
                xmlReader.WhitespaceHandling = WhitespaceHandling.Significant;
                // Each pass that does not land on an element consumes one more node through the
                // extra Read below, so such passes advance two nodes. With an XML declaration
                // first, for example, the root element is stepped over and its first child becomes
                // the first element seen.
                while (xmlReader.Read())
                {
                    XmlNodeType nType = xmlReader.NodeType;
                    if ((nType == XmlNodeType.Element))
                    {
                        // ReadElementString("item") throws XmlException if this element is not
                        // named item or has child elements; only WebException is caught, so that
                        // exception reaches the caller.
                        Connexio = xmlReader.ReadElementString("item").ToString();
                        return Connexio;
                    }
                    xmlReader.Read();
                }
                return Connexio;
            }
            // Reached only when HaveResponse is false or the response is null.
            Connexio = "sense connexio";
            return Connexio;
        }
        catch (WebException ex)
        {
            if (ex.Response != null)
            {
                var errorResponse = (HttpWebResponse)ex.Response;
                // Prints StatusCode twice: once by name, then as its number through the {2:d}
                // format.
                System.Console.WriteLine("The server returned '{0}' with the status code {1} ({2:d}).", errorResponse.StatusDescription, errorResponse.StatusCode, errorResponse.StatusCode);
            }
            Connexio = "sense connexio";
        }
        finally
        {
            if (webResponse != null)
            {
                webResponse.Close();
            }
        }
        // Reached only after a caught WebException, so the value here is "sense connexio".
        return Connexio;
    }

    /// <summary>
    /// Posts the five arguments as a form and maps the reply into a string[9] boxed as object: [1]
    /// codi_aplicacio, [2] llicencia, [3] clau, [4] equip, [5] data_fact_pagada, [6] gracia, [7]
    /// observacions, [8] data_connexio. Absent elements and slot 0 stay null.
    /// </summary>
    public object Llicencia_Actualitzar(string codi_aplicacio, string llicencia, string clau, string equip, string gracia)
    {
        object objectcodi_aplicacio;
        HttpWebRequest webRequest = null;
        HttpWebResponse webResponse = null;
        var radUrl = "http://www.licensing.example/apps/index.php/rest/llicencia";
        string[] Llicencia_Info = new string[9];
        objectcodi_aplicacio = new object();
        try
        {
            var Url = new Uri(radUrl);
            webRequest = (HttpWebRequest)WebRequest.Create(Url);
            webRequest.Method = "POST";
            webRequest.ContentType = "application/x-www-form-urlencoded";
            webRequest.MaximumAutomaticRedirections = 4;
            webRequest.MaximumResponseHeadersLength = 4;
            webRequest.UserAgent = "REST API";
            webRequest.KeepAlive = false;
            webRequest.Timeout = 60000;
            var cache = new CredentialCache();
            cache.Add(Url, "basic", new NetworkCredential("<API_USER>", "<API_PASSWORD>"));
            webRequest.Credentials = cache;
            // The body starts with "&" and every value passes through Uri.EscapeUriString; a null
            // argument makes that call throw ArgumentNullException, which is not caught here.
            var PostData = "&codi_aplicacio=" + Uri.EscapeUriString(codi_aplicacio) + "&llicencia=" + Uri.EscapeUriString(llicencia) + "&clau=" + Uri.EscapeUriString(clau) + "&equip=" + Uri.EscapeUriString(equip) + "&gracia=" + Uri.EscapeUriString(gracia);
            var postBytes = Encoding.UTF8.GetBytes(PostData);
            // ContentLength is fixed before the request stream is opened and must match the number
            // of bytes written.
            webRequest.ContentLength = postBytes.Length;
            Stream requestStream = null;
            try
            {
                requestStream = webRequest.GetRequestStream();
                requestStream.Write(postBytes, 0, postBytes.Length);
            }
            finally
            {
                // Closing the request stream completes the body; GetResponse is called only after
                // that.
                if (requestStream != null)
                {
                    requestStream.Close();
                }
            }
            webResponse = (HttpWebResponse)webRequest.GetResponse();
            string codi_aplicacio_post = "";
            string llicencia_post = "";
            string clau_post = "";
            string equip_post = "";
            string data_fact_pagada_post = "";
            string gracia_post = "";
            string observacions_post = "";
            string data_connexio_post = "";

            if (webRequest.HaveResponse == true && webResponse != null)
            {
                var xmlReader = new XmlTextReader(webResponse.GetResponseStream());
                xmlReader.XmlResolver = null;
                xmlReader.WhitespaceHandling = WhitespaceHandling.None;
                // MoveToContent lands on the root element and the next Read steps inside it, so
                // the loop starts at the root's first child.
                xmlReader.MoveToContent();
                xmlReader.Read();
                // ReadElementString consumes each known child and leaves the reader on the next
                // sibling. The first unknown name, including the root's end tag, stops the loop,
                // so later known elements are ignored; children codi_aplicacio, extra, gracia fill
                // slot 1 only.
                while (!xmlReader.EOF)
                {
                    string codi = xmlReader.Name;
                    if (Operators.CompareString(codi, "codi_aplicacio", false) == 0)
                    {
                        codi_aplicacio_post = xmlReader.ReadElementString("codi_aplicacio").ToString();
                        Llicencia_Info[1] = codi_aplicacio_post;
                    }
                    else if (Operators.CompareString(codi, "llicencia", false) == 0)
                    {
                        llicencia_post = xmlReader.ReadElementString("llicencia").ToString();
                        Llicencia_Info[2] = llicencia_post;
                    }
                    else if (Operators.CompareString(codi, "clau", false) == 0)
                    {
                        clau_post = xmlReader.ReadElementString("clau").ToString();
                        Llicencia_Info[3] = clau_post;
                    }
                    else if (Operators.CompareString(codi, "equip", false) == 0)
                    {
                        equip_post = xmlReader.ReadElementString("equip").ToString();
                        Llicencia_Info[4] = equip_post;
                    }
                    else if (Operators.CompareString(codi, "data_fact_pagada", false) == 0)
                    {
                        data_fact_pagada_post = xmlReader.ReadElementString("data_fact_pagada").ToString();
                        Llicencia_Info[5] = data_fact_pagada_post;
                    }
                    else if (Operators.CompareString(codi, "gracia", false) == 0)
                    {
                        gracia_post = xmlReader.ReadElementString("gracia").ToString();
                        Llicencia_Info[6] = gracia_post;
                    }
                    else if (Operators.CompareString(codi, "observacions", false) == 0)
                    {
                        observacions_post = xmlReader.ReadElementString("observacions").ToString();
                        Llicencia_Info[7] = observacions_post;
                    }
                    else if (Operators.CompareString(codi, "data_connexio", false) == 0)
                    {
                        data_connexio_post = xmlReader.ReadElementString("data_connexio").ToString();
                        Llicencia_Info[8] = data_connexio_post;
                    }
                    else
                    {
                        break;
                    }
                }
                objectcodi_aplicacio = Llicencia_Info;
                return objectcodi_aplicacio;
            }
            objectcodi_aplicacio = Llicencia_Info;
            return objectcodi_aplicacio;
        }
        catch (WebException ex)
        {
            if (ex.Response != null)
            {
                var errorResponse = (HttpWebResponse)ex.Response;
                System.Console.WriteLine("The server returned '{0}' with the status code {1} ({2:d}).", errorResponse.StatusDescription, errorResponse.StatusCode, errorResponse.StatusCode);
            }
            // On a caught WebException the array is returned as filled so far, so callers see null
            // slots rather than an exception.
            objectcodi_aplicacio = Llicencia_Info;
        }
        finally
        {
            if (webResponse != null)
            {
                webResponse.Close();
            }
        }
        return objectcodi_aplicacio;
    }

    /// <summary>
    /// Posts to the llicencia endpoint and reads the reply into a string[6] boxed as object: [1]
    /// codi_aplicacio, [2] llicencia, [3] clau, [4] equip, [5] gracia. Slot 0 and any slot not read
    /// stay null.
    /// </summary>
    public object Get_Llicencia(string codi_aplicacio, string llicencia, string clau, string equip, string gracia)
    {
        object objectcodi_aplicacio = new object();
        HttpWebRequest webRequest = null;
        HttpWebResponse webResponse = null;
        string post_codi_aplicacio = "";
        string post_llicencia = "";
        string post_clau = "";
        string post_equip = "";
        string post_gracia = "";
        var radUrl = "http://www.licensing.example/apps/index.php/rest/llicencia";
        string[] Llicencia_Info = new string[6];
        try
        {
            var Url = new Uri(radUrl);
            webRequest = (HttpWebRequest)WebRequest.Create(Url);
            webRequest.Method = "POST";
            webRequest.ContentType = "application/x-www-form-urlencoded";
            webRequest.MaximumAutomaticRedirections = 4;
            webRequest.MaximumResponseHeadersLength = 4;
            webRequest.UserAgent = "REST API";
            webRequest.KeepAlive = false;
            webRequest.Timeout = 60000;
            var cache = new CredentialCache();
            cache.Add(Url, "basic", new NetworkCredential("<API_USER>", "<API_PASSWORD>"));
            webRequest.Credentials = cache;
            webResponse = (HttpWebResponse)webRequest.GetResponse();
            if (webRequest.HaveResponse == true && webResponse != null)
            {

                string nom_node = webRequest.ToString();
                var xmlReader = new XmlTextReader(webResponse.GetResponseStream());
                xmlReader.XmlResolver = null;
                xmlReader.WhitespaceHandling = WhitespaceHandling.Significant;
                // Elements other than codi_aplicacio are passed over; an element named xml is
                // skipped without being read, so the loop descends into its children.
                while (xmlReader.Read())
                {
                    XmlNodeType nType = xmlReader.NodeType;
                    if ((nType == XmlNodeType.Element))
                    {
                        string codi = xmlReader.Name;
                        if (Operators.CompareString(codi, "xml", false) == 0)
                        {
                        }
                        else if (Operators.CompareString(codi, "codi_aplicacio", false) == 0)
                        {

                            post_codi_aplicacio = xmlReader.ReadElementString("codi_aplicacio").ToString();
                            Llicencia_Info[1] = post_codi_aplicacio;

                            post_llicencia = xmlReader.ReadElementString("llicencia").ToString();
                            Llicencia_Info[2] = post_llicencia;

                            post_clau = xmlReader.ReadElementString("clau").ToString();
                            Llicencia_Info[3] = post_clau;

                            post_equip = xmlReader.ReadElementString("equip").ToString();
                            Llicencia_Info[4] = post_equip;

                            post_gracia = xmlReader.ReadElementString("gracia").ToString();
                            Llicencia_Info[5] = post_gracia;
                        }
                    }
                }
                objectcodi_aplicacio = Llicencia_Info;
                return objectcodi_aplicacio;
            }
            objectcodi_aplicacio = Llicencia_Info;
            return objectcodi_aplicacio;
        }
        catch (WebException ex)
        {
            if (ex.Response != null)
            {
                var errorResponse = (HttpWebResponse)ex.Response;
                System.Console.WriteLine("The server returned '{0}' with the status code {1} ({2:d}).", errorResponse.StatusDescription, errorResponse.StatusCode, errorResponse.StatusCode);
            }
            objectcodi_aplicacio = Llicencia_Info;
        }
        finally
        {
            if (webResponse != null)
            {
                webResponse.Close();
            }
        }
        return objectcodi_aplicacio;
    }

    /// <summary>
    /// Returns the date the database engine reports through DATE(), evaluated over a single
    /// ZALTAREX row thanks to TOP 1.
    /// </summary>
    public System.DateTime DataServer()
    {

        if (CG != null)
        {
            if (CG.State != ConnectionState.Open)
            {
                ObrirAcc();
            }
        }
        else
        {
            ObrirAcc();
        }

        SQL = "SELECT TOP 1 DATE() AS DATA_SERVER FROM ZALTAREX";

        CMDR = CG.CreateCommand();
        CMDR.CommandText = SQL;
        DR = CMDR.ExecuteReader();

        System.DateTime functionReturnValue;
        // An empty ZALTAREX yields no row, which is why the local DateAndTime.Today is used as the
        // fallback.
        if (DR.Read())
        {
            functionReturnValue = Conversions.ToDate(DR["DATA_SERVER"]);
        }
        else
        {
            functionReturnValue = DateAndTime.Today;
        }

        DR.Close();
        DR = null;
        TancarAcc();
        return functionReturnValue;
    }

    /// <summary>
    /// Adds one to INTENTS on every ZALTAREX row whose EQUIP is this machine's name, whatever its
    /// application code. It returns the number of rows updated, 0 when none match.
    /// </summary>
    public int IncrementarIntents()
    {

        if (CG != null)
        {
            if (CG.State != ConnectionState.Open)
            {
                ObrirAcc();
            }
        }
        else
        {
            ObrirAcc();
        }

        SQL = "UPDATE ZALTAREX SET INTENTS = INTENTS + 1 WHERE EQUIP = ?";

        CMD = CG.CreateCommand();
        CMD.CommandText = SQL;
        CMD.Parameters.AddWithValue("@EQUIP", NomEquip());
        int Insert = CMD.ExecuteNonQuery();
        CMD = null;

        TancarAcc();
        return Insert;
    }

    /// <summary>
    /// Builds the connection string from the prefix and the INI path, then replaces CG with a new
    /// open connection; if the INI file is missing, StreamReader throws before any connection is
    /// created.
    /// </summary>
    public static void ObrirAcc()
    {
        string ACC;
        ACC = String_ACC + RutaACC(RutaINI);

        CG = new OleDbConnection();
        CG.ConnectionString = ACC;
        CG.Open();
    }

    /// <summary>
    /// Closes and disposes but keeps the reference, so CG stays non-null with State Closed; calling
    /// it twice raises no error.
    /// </summary>
    public static void TancarAcc()
    {
        if (CG != null)
        {
            CG.Close();
            CG.Dispose();
        }
    }

    public static string RutaACC(string INI_Ruta)
    {
        int Linia = 0;
        string Codi;
        StreamReader INI = new StreamReader(INI_Ruta);
        string RutaACC = "";
        do
        {
            Codi = INI.ReadLine();
            Linia += 1;
            if ((Linia == 5))
            {
                RutaACC = Codi;
            }
        }
        while ((Operators.CompareString(Codi, "", false) != 0));
        INI.Close();

        return RutaACC;
    }

    /// <summary>
    /// Joins MAC address, drive C's volume serial and processor id with hyphens, so parts M, S and
    /// P give M-S-P; an empty part still leaves its hyphens.
    /// </summary>
    protected internal string ClauHW()
    {

        string ID;
        string HDSerial;
        string CPUId;
        string MACAddress = "";

        HDSerial = "";
        CPUId = "";
        MACAddress = GetMACAddress();
        HDSerial = GetVolumeSerial("C");
        CPUId = GetCPUId();

        ID = MACAddress + "-" + HDSerial + "-" + CPUId;

        return ID;
    }

    /// <summary>
    /// Repeats the application code until it covers Identificador, trims it to that length, XORs
    /// the characters position by position, then UTF-8 encodes the result and Base64 encodes the
    /// bytes.
    /// </summary>
    protected internal string ClauLlicencia(string Identificador)
    {
        byte[] TxtConvertit;
        string b64;
        int Ascii_Identificador;
        int Ascii_Clau;
        System.Text.UTF8Encoding Codificacio;
        int i;
        string Caracter;
        char Lletra_Identificador;
        char Lletra_Clau;
        int Longitud;
        string Clau_Temp;
        string Clau = "";

        Longitud = Strings.Len(Identificador);
        Clau_Temp = Codi_WelnoriaGest;

        // A 10-character identifier and a 4-character code reach 12 characters after two appends,
        // then Left cuts them back to 10.
        while (Strings.Len(Clau_Temp) < Longitud)
        {
            Clau_Temp = Clau_Temp + Codi_WelnoriaGest;
        }
        Clau_Temp = Strings.Left(Clau_Temp, Longitud);

        // VB string functions are 1-based, hence i runs from 1 to Longitud; for example, 'A' (65)
        // XOR 'a' (97) gives 32, a space.
        for (i = 1; i <= Longitud; i++)
        {
            Lletra_Identificador = Conversions.ToChar(Strings.Mid(Identificador, i, 1));
            Ascii_Identificador = Strings.Asc(Lletra_Identificador);
            Lletra_Clau = Conversions.ToChar(Strings.Mid(Clau_Temp, i, 1));
            Ascii_Clau = Strings.Asc(Lletra_Clau);
            Caracter = Conversions.ToString(Strings.Chr(Ascii_Identificador ^ Ascii_Clau));
            Clau = Clau + Caracter;
        }

        Codificacio = new System.Text.UTF8Encoding();
        // XOR of two ASCII characters stays below 128, so each becomes one UTF-8 byte; an empty
        // identifier gives an empty key.
        TxtConvertit = Codificacio.GetBytes(Clau);
        b64 = System.Convert.ToBase64String(TxtConvertit);
        return b64;
    }

    /// <summary>
    /// To get the Computer Hard disk serial Number
    /// </summary>
    /// <param name="strDriveLetter">Drive letter - example c / d / exe</param>
    /// <returns>string</returns>
    protected internal string GetVolumeSerial(string strDriveLetter)
    {

        if (strDriveLetter == "" || strDriveLetter == null)
            strDriveLetter = "C";
        // Binds to the Win32_LogicalDisk instance whose DeviceID is the letter plus a colon, such
        // as "C:". Get() loads its properties and throws ManagementException when no such drive
        // exists.
        ManagementObject disk = new ManagementObject("win32_logicaldisk.deviceid=\"" + strDriveLetter + ":\"");
        disk.Get();
        return Microsoft.VisualBasic.CompilerServices.Conversions.ToString(disk["VolumeSerialNumber"]);
    }

    /// <summary>
    /// Gets the MAC Address value.
    /// </summary>
    /// <returns>string</returns>
    protected internal string GetMACAddress()
    {

        string MACAddress = string.Empty;
        // Only the first interface the system lists is used, whatever its type or state; with no
        // interfaces the result is empty.
        NetworkInterface[] networks = NetworkInterface.GetAllNetworkInterfaces();
        foreach (NetworkInterface network in networks)
        {
            MACAddress = network.GetPhysicalAddress().ToString();
            break;
        }
        MACAddress = MACAddress.Replace(":", "");
        return MACAddress;
    }

    /// <summary>
    /// To get the Processor Unique Id
    /// </summary>
    /// <returns>string</returns>
    protected internal string GetCPUId()
    {

        string Id = string.Empty;
        string strCPUID = string.Empty;
        ManagementClass mcProcessor = new ManagementClass("Win32_Processor");
        ManagementObjectCollection moc = mcProcessor.GetInstances();

        // Keeps the first non-empty ProcessorId and ignores the ones after it; with no processors
        // found the result stays empty.
        foreach (ManagementObject mo in moc)
        {
            if (Operators.CompareString(Id, string.Empty, false) == 0)
            {
                Id = mo.Properties["ProcessorId"].Value.ToString();
            }
        }

        return Id;
    }

    /// <summary>
    /// Returns this computer's NetBIOS name, which Gracia and IncrementarIntents use as the EQUIP
    /// key.
    /// </summary>
    protected internal string NomEquip()
    {
        string Nom;
        Nom = System.Environment.MachineName;
        return Nom;
    }

    protected internal System.DateTime DeCalc_Gracia()
    {
        System.DateTime Data = new DateTime();
        return Data;
    }

}
}
