// Stands in for DevExpress WinForms: the namespaces that the files only import (vertical grid, gauges, reports,
// rich edit, scheduler, pdf, export and a few grid/pivot sub-namespaces). Each holds only a marker so that the
// namespace exists; no file calls anything in them.

namespace DevExpress.XtraVerticalGrid { internal static class NamespaceMarker { } }
namespace DevExpress.XtraVerticalGrid.Views.Base { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Core { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Core.Base { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Win { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Win.Base { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Core.Model { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Core.Styles { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Win.Gauges.Category { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Win.Gauges.Linear { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGauges.Win.Gauges.Digital { internal static class NamespaceMarker { } }
namespace DevExpress.XtraReports.UI { internal static class NamespaceMarker { } }
namespace DevExpress.XtraReports.UserDesigner { internal static class NamespaceMarker { } }
namespace DevExpress.XtraRichEdit { internal static class NamespaceMarker { } }
namespace DevExpress.XtraRichEdit.Menu { internal static class NamespaceMarker { } }
namespace DevExpress.XtraRichEdit.Forms { internal static class NamespaceMarker { } }
namespace DevExpress.XtraRichEdit.Model { internal static class NamespaceMarker { } }
namespace DevExpress.XtraRichEdit.Menu.Items { internal static class NamespaceMarker { } }
namespace DevExpress.XtraScheduler { internal static class NamespaceMarker { } }
namespace DevExpress.Scheduler { internal static class NamespaceMarker { } }
namespace DevExpress.Pdf { internal static class NamespaceMarker { } }
namespace DevExpress.XtraExport { internal static class NamespaceMarker { } }
namespace DevExpress.XtraPivotGrid.Data { internal static class NamespaceMarker { } }
namespace DevExpress.XtraPivotGrid.Printing { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGrid.Views.Grid.Localization { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGrid.Views.Base.ViewInfo { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGrid.EditForm { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGrid.Blending { internal static class NamespaceMarker { } }
namespace DevExpress.XtraGrid.Views.BandedGrid.Helpers { internal static class NamespaceMarker { } }
namespace DevExpress.XtraCharts.Designer { internal static class NamespaceMarker { } }
