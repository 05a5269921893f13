// Stand-in namespaces of libraries that ImportCore's loader imports but calls nothing from: CFDlibSerializer's
// payroll (SEnomina12) entities, CDatos (data access) and CLogErrores (error log).
namespace CFDlibSerializer.Entities.SEnomina12
{
    /// <summary>XML namespace of the payroll complement 1.2.</summary>
    public static class Nomina12Namespace { public const string Uri = "http://www.sat.gob.mx/nomina12"; }
}

namespace CFDlibSerializer.Entities.SEnomina12.Suministos { internal static class Marker { } }
namespace CDatos { internal static class Marker { } }
namespace CLogErrores { internal static class Marker { } }
