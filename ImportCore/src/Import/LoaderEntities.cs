using System.Collections.Generic;
using System.Data;

namespace ImportCore.Import
{
    /// <summary>A voucher grouping (agrupación): the group a voucher of that origin and type is filed under.</summary>
    public class AroupingsDto
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public string Source { get; set; }
        public string TypeCFDI { get; set; }
    }

    /// <summary>The settings of one import request, handed to the loader by SetConfigImport.</summary>
    public class LoaderSettingsDto
    {
        public TypesEnums.TypeImport ImportType { get; set; }
        public bool Overwrite { get; set; }
        public int IdSolicitud { get; set; }
        public string SolicitudId { get; set; }
        public bool KeepFiles { get; set; }
        public bool Clients { get; set; }
        public bool Suppliers { get; set; }
        public bool Employees { get; set; }
        public bool Products { get; set; }
        public bool ProductSuppliers { get; set; }
        public bool ProductEmployees { get; set; }
        public string FolderErrorsDefault { get; set; }
        public string TipoFecha { get; set; }
        public string RFCCompany { get; set; }
        public List<AroupingsDto> Aroupings { get; set; } = new List<AroupingsDto>();
        public string User { get; set; }
    }

    /// <summary>Empty tables with the columns of the loader's gMaestra, gBitacora and summary tables.</summary>
    public static class TablesSchemas
    {
        public static DataTable gMaestra => Loader.LoaderDataSet.CreateSchema().Tables["gMaestra"];
        public static DataTable gBitacora => Loader.LoaderDataSet.CreateSchema().Tables["gBitacora"];
        public static DataTable ResumenImport => Loader.LoaderDataSet.CreateSchema().Tables["ResumeImport"];
    }
}
