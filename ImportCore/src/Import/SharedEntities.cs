/*
 * Shared import data shapes: a connection pair, a progress message whose counter advances on every
 * read and yields a rounded percentage, and import-type and data-origin labels.
 */
using System;

namespace ImportCore.Import
{
    public class ComConEncDto
    {
        public string RFC { get; set; }
        public string Conn { get; set; }
    }
    public class ImportMessagesDto
    {
        public string Title { get; set; }
        public string Content { get; set; }
        private int _Counter;
        public int Counter
        {
            get
            {
                // Pre-increments, so every read advances the count, and two reads move it by two.
                return ++_Counter;
            }
            set
            {
                _Counter = value;
            }
        }
        public int Total { get; set; }
        private int _Progress;
        public int Progress
        {
            get
            {
                // Reads _Counter directly, so it doesn't advance the count; e.g. _Counter 3, Total
                // 4 gives 300/4 = 75.
                _Progress = (int)Math.Round((double)(_Counter * 100) / Total);
                return _Progress;
            }
            set {
                // The next read overwrites this value.
                _Progress = value;
            }
        }
    }

    public class TypesEnums
    {
        public enum TypeImport
        {
            WebService = 0,
            Scrapping = 1
        }
        public class OrigenDatos
        {
            public const string Facturak = "Clientes";
            public const string ValidaNET = "Proveedores";
            public const string ReciboNET = "Recibos de Nómina";
        }

    }

}
