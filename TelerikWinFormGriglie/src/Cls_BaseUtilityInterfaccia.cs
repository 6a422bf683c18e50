/*
 * Keeps static state shared across the program and builds a caller label by joining a class name
 * and a method name.
 */
using System;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using System.IO.Compression;


namespace TelerikWinFormGriglie
{
    public class Cls_BaseUtilityInterfaccia
    {
        public static object senderUtilityInterfaccia = null;
        public static string NomeMetodo = String.Empty;
        public static string GetChiamante(string NomeClasse, string NomeMetodo)
        {
            // For example, "Griglia" and "Carica" give "Griglia.Carica"; a null argument adds
            // nothing to the result.
            return NomeClasse + "." + NomeMetodo;
        }
    }
}
