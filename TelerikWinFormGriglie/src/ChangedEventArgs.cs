/*
 * Event data that carries the TestaFascicolo which became current, stored in NewValue.
 */
using System;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Cambio del fascicolo corrente
    /// </summary>
    public class ChangedEventArgs : EventArgs
    {
        public TestaFascicolo NewValue { get; set; }

        public ChangedEventArgs(TestaFascicolo newValue)
        {
            NewValue = newValue;
        }
    }
}
