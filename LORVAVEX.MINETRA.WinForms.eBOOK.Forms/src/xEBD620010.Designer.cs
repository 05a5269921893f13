using System;

using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Layout;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraGrid.Views.Grid.Localization;
using DevExpress.XtraGrid.EditForm;
using DevExpress.XtraGrid.Columns;

using DevExpress.XtraEditors;
using DevExpress.XtraEditors.DXErrorProvider;
using DevExpress.XtraEditors.Filtering;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Popup;
using DevExpress.XtraEditors.Popup.Editors;
using DevExpress.XtraEditors.ViewInfo;
using DevExpress.XtraEditors.SyntaxHighlight;
using DevExpress.XtraEditors.FilterEditor;

using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.Menu;
using DevExpress.XtraRichEdit.Forms;
using DevExpress.XtraRichEdit.Model;
using DevExpress.XtraRichEdit.Menu.Items;

using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.UserDesigner;

using DevExpress.XtraScheduler;
using DevExpress.Scheduler;

using DevExpress.XtraVerticalGrid;
using DevExpress.XtraVerticalGrid.Views.Base;

using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraBars.Ribbon.Internal;
using DevExpress.XtraBars.Ribbon.Gallery;

using DevExpress.XtraGauges.Core;
using DevExpress.XtraGauges.Core.Base;
using DevExpress.XtraGauges.Win;
using DevExpress.XtraGauges.Win.Base;
using DevExpress.XtraGauges.Core.Model;
using DevExpress.XtraGauges.Core.Styles;
using DevExpress.XtraGauges.Win.Gauges.Category;
using DevExpress.XtraGauges.Win.Gauges.Linear;
using DevExpress.XtraGauges.Win.Gauges.Digital;

using DevExpress.XtraPivotGrid;
using DevExpress.XtraPivotGrid.Data;
using DevExpress.XtraPivotGrid.Printing;

using DevExpress.XtraPrinting;
using DevExpress.XtraCharts;
using DevExpress.Data;

using dx_Filter;

using LORVAVEX.MINETRA.WinForms;
using LORVAVEX.MINETRA.WinForms.Utils;
using LORVAVEX.MINETRA.WinForms.Card;
using LORVAVEX.MINETRA.WinForms.Controls;
using LORVAVEX.MINETRA.WinForms.Reports;
using LORVAVEX.MINETRA.WinForms.Schedule;
using LORVAVEX.MINETRA.WinForms.eBOOK.Framework;

namespace LORVAVEX.MINETRA.WinForms.eBOOK.Forms
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;

    public partial class xEBD620010 : eBookGeneralRibbonForm
    {
        [Serializable()]
        internal sealed class SharedHelpers
        {
            public static readonly SharedHelpers Instance;
            static SharedHelpers()
            {
                Instance = new SharedHelpers();
            }
            public SharedHelpers()
            {
            }
        }

        internal sealed class FormatRuleNameMatcher
        {
            public FormatRuleNameMatcher(FormatRuleNameMatcher other)
            {
                if (other != null)
                {
                    this.RuleName = other.RuleName;
                }
            }

            public string RuleName;

            [System.Runtime.CompilerServices.SpecialName]
            internal bool MatchesRuleName1(DevExpress.XtraGrid.GridFormatRule x)
            {
                return Operators.CompareString(x.Name, this.RuleName, false) == 0;
            }
            [System.Runtime.CompilerServices.SpecialName]
            internal bool MatchesRuleName2(DevExpress.XtraGrid.GridFormatRule x)
            {
                return Operators.CompareString(x.Name, this.RuleName, false) == 0;
            }
            [System.Runtime.CompilerServices.SpecialName]
            internal bool MatchesRuleName3(DevExpress.XtraGrid.GridFormatRule x)
            {
                return Operators.CompareString(x.Name, this.RuleName, false) == 0;
            }
            [System.Runtime.CompilerServices.SpecialName]
            internal bool MatchesRuleName4(DevExpress.XtraGrid.GridFormatRule x)
            {
                return Operators.CompareString(x.Name, this.RuleName, false) == 0;
            }
        }
    }
}
