/*
 * Pairs a lot code with its description as two settable properties.
 */
using System;
using Telerik.WinControls;

namespace Utility
{
    public class structListaLottiGestore
    {
        public Int32 codLotto { get; set; }
        public String descrLotto { get; set; }
    }
}
