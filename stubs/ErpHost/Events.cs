// Stand-in for the host ERP's events and exception: what an entity raises to its form (NTSEventArgs) and throws (NTSException).
using System;

namespace SytaVan
{
    public delegate void NTSEventHandler(object sender, ref NTSEventArgs e);

    /// <summary>An entity's message to its form: the kind of event ("" for an error, MSG_YESNO, ...) and its text; RetValue carries the answer back.</summary>
    public class NTSEventArgs : EventArgs
    {
        public NTSEventArgs() : this("", "") { }
        public NTSEventArgs(string tipoEvento, string message) { TipoEvento = tipoEvento; Message = message; RetValue = ""; }
        public string TipoEvento { get; set; }
        public string Message { get; set; }
        public string RetValue { get; set; }
    }

    public class NTSException : Exception
    {
        public NTSException() { }
        public NTSException(string message) : base(message) { }
        public NTSException(string message, Exception inner) : base(message, inner) { }
    }

    /// <summary>Row or column change of an NTSGridView; Cancel keeps the focus where it was.</summary>
    public class NTSRowColChangeEventArgs : EventArgs
    {
        public NTSRowColChangeEventArgs(int prevRow, int row) { PrevRow = prevRow; Row = row; }
        public int PrevRow { get; }
        public int Row { get; }
        public bool Cancel { get; set; }
    }

    public delegate void NTSRowColChangeEventHandler(object sender, ref NTSRowColChangeEventArgs e);
}
