/*
 * Declares the licence operations C_JaltaTor implements: local grace lookup, server calls over
 * HTTP, the database date and attempt counting.
 */
using System;

namespace JaltaTor.NS_JaltaTor
{

public interface I_JaltaTor
{

    object Gracia();
    string Get_DataServer();
    object Llicencia_Actualitzar(string codi_aplicacio, string llicencia, string clau, string equip, string gracia );
    object Get_Llicencia(string codi_aplicacio, string llicencia, string clau, string equip, string gracia );

    System.DateTime DataServer();
    int IncrementarIntents();
}
}
