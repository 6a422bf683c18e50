/*
 * Holds an integer and a string as two freely settable properties.
 */
using System;

namespace TelerikWinFormGriglie
{
public class  Predefiniti
 {
    public int idBus { get; set; }
    
    public String Valore { get; set; }
 }
}
