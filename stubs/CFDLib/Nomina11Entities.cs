// Stand-in for CFDLib.Entities (payroll complement Nomina 1.1 entities): plain entities holding what is set.
using System;
using System.Collections.Generic;

namespace CFDLib.Entities
{
    public class NominaEntity
    {
        public string NumEmpleado { get; set; }
        public string PeriodicidadPago { get; set; }
        public DateTime FechaPago { get; set; }
        public DateTime FechaInicialPago { get; set; }
        public DateTime FechaFinalPago { get; set; }
        public PercepcionesEntity PercepcionesEntity { get; set; }
        public DeduccionesEntity DeduccionesEntity { get; set; }
        public List<IncapacidadEntity> IncapacidadEntity { get; set; }
        public List<HoraExtraEntity> HorasExtraEntity { get; set; }
    }

    public class PercepcionesEntity
    {
        public decimal TotalGravado { get; set; }
        public decimal TotalExento { get; set; }
        public List<PercepcionEntity> PersepcionEntity { get; set; }
    }

    public class PercepcionEntity
    {
        public string TipoPercepcion { get; set; }
        public string Clave { get; set; }
        public string Concepto { get; set; }
        public decimal ImporteGravado { get; set; }
        public decimal ImporteExento { get; set; }
    }

    public class DeduccionesEntity
    {
        public decimal TotalGravado { get; set; }
        public decimal TotalExento { get; set; }
        public List<DeduccionEntity> DeduccionEntity { get; set; }
    }

    public class DeduccionEntity
    {
        public string TipoDeduccion { get; set; }
        public string Clave { get; set; }
        public string Concepto { get; set; }
        public decimal ImporteGravado { get; set; }
        public decimal ImporteExento { get; set; }
    }

    public class IncapacidadEntity
    {
        public decimal DiasIncapacidad { get; set; }
        public string TipoIncapacidad { get; set; }
        public decimal Descuento { get; set; }
    }

    public class HoraExtraEntity
    {
        public int Dias { get; set; }
        public string TipoHoras { get; set; }
        public int HorasExtra { get; set; }
        public decimal ImportePagado { get; set; }
    }
}
