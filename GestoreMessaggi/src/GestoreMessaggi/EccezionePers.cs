/*
 * Exception carrying only a message, plus a public IsEccezione flag that starts as true.
 */
using System;

namespace GestoreMessaggi
{
    public class EccezionePers: Exception
    {
        public  bool IsEccezione = true;

        public EccezionePers(string msg)
            : base(msg)
        { }
    }
}
