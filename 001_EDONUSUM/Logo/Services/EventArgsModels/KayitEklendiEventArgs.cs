using System;

namespace Logo.Services.EventArgsModels
{
    /// <summary>A document written by a service: its table and new LOGICALREF.</summary>
    public class KayitEklendiEventArgs : EventArgs
    {
        public KayitEklendiEventArgs(string table, int logicalRef)
        {
            Table = table;
            LOGICALREF = logicalRef;
        }

        public string Table { get; }
        public int LOGICALREF { get; }
    }
}
