// Stands in for DevExpress WinForms: the data access the DevExpress data controls share (own code): resolves a
// DataSource (DataTable, DataView, DataSet + member, BindingSource, any IList or IEnumerable) to its rows and
// their fields.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;

namespace DevExpress.Data
{
    internal static class DataBinding
    {
        public static IList GetList(object dataSource, string dataMember)
        {
            if (dataSource == null) return null;
            if (dataSource is DataSet ds)
            {
                if (!string.IsNullOrEmpty(dataMember) && ds.Tables.Contains(dataMember)) return ds.Tables[dataMember].DefaultView;
                return ds.Tables.Count > 0 ? ds.Tables[0].DefaultView : null;
            }
            if (dataSource is DataTable dt) return dt.DefaultView;
            if (dataSource is IList l) return l;
            if (dataSource is IListSource ls) return ls.GetList();
            if (dataSource is IEnumerable e && !(dataSource is string)) return e.Cast<object>().ToList();
            return new List<object> { dataSource };
        }

        public static PropertyDescriptorCollection GetProperties(IList list)
        {
            if (list == null) return new PropertyDescriptorCollection(null);
            if (list is ITypedList tl) return tl.GetItemProperties(null);
            var itemType = list.GetType().GetInterfaces()
                .Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IList<>))
                .Select(i => i.GetGenericArguments()[0]).FirstOrDefault();
            if (itemType != null && itemType != typeof(object)) return TypeDescriptor.GetProperties(itemType);
            if (list.GetType().IsArray && list.GetType().GetElementType() != typeof(object)) return TypeDescriptor.GetProperties(list.GetType().GetElementType());
            return list.Count > 0 && list[0] != null ? TypeDescriptor.GetProperties(list[0]) : new PropertyDescriptorCollection(null);
        }
    }
}
