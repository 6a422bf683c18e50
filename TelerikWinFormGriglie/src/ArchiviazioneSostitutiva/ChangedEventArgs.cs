/*
 * Event arguments that carry one ClsASLottiTestata as NewValue, set by the constructor and still
 * writable afterwards.
 */
using System;
using GestoreFramework;

namespace TelerikWinFormGriglie.ArchiviazioneSostitutiva
{
    public class ChangedEventArgs : EventArgs
    {
        public ClsASLottiTestata NewValue { get; set; }

        public ChangedEventArgs(ClsASLottiTestata newValue)
        {
            NewValue = newValue;
        }
    }
}
