/*
 * Event arguments that carry a list of ClsFiltroFatturaElettronica as NewValue. The constructor
 * stores the list reference it is given.
 */
using System;
using System.Collections.Generic;
using Utility;

namespace TelerikWinFormGriglie.FatturaElettronica
{
    public class ChangedFilterEventArgs : EventArgs
    {
        public List<ClsFiltroFatturaElettronica> NewValue { get; set; }

        public ChangedFilterEventArgs(List<ClsFiltroFatturaElettronica> newValue)
        {
            NewValue = newValue;
        }
    }
}
