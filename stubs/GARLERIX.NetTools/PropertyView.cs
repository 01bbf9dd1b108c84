// Stand-in for the property-view base classes of the maker's UI toolkit GARLERIX.NetTools: a variable
// shown in a property grid and the grid cell that shows it. Only the members GARLERIX.AllaVo uses are here.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace GARLERIX.NetTools
{
    public abstract class PropertyViewVariable : IDisposable
    {
        protected string m_Name = "";
        protected string m_Description = "";

        public abstract string VariableType { get; }
        public abstract object Value { get; }
        public abstract string DisplayValue { get; }
        public abstract bool TrySetValue(object valobj);
        public abstract PropertyViewValueCell CreatePropertyViewValueCell();

        /// <summary>The variable's own picture; the base has none.</summary>
        public virtual Image GetImage(NetToolsMgr.UIImageSizeToUse_e UIIS, bool CheckDefault)
        {
            return null;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }
    }

    /// <summary>The value cell of a property-view row; its Value is the PropertyViewVariable itself.</summary>
    public class PropertyViewValueCell : DataGridViewCell
    {
        protected override object GetFormattedValue(object value, int rowIndex, ref DataGridViewCellStyle cellStyle,
            System.ComponentModel.TypeConverter valueTypeConverter, System.ComponentModel.TypeConverter formattedValueTypeConverter,
            DataGridViewDataErrorContexts context)
        {
            PropertyViewVariable variable = value as PropertyViewVariable;
            return variable == null ? "" : variable.DisplayValue;
        }
    }
}
