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

        /// <summary>Paints the cell, then its display text in the style's colour.</summary>
        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex,
            DataGridViewElementStates cellState, object value, object formattedValue, string errorText,
            DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            // The text is drawn here, so the base paints everything else.
            DataGridViewPaintParts rest = paintParts & ~DataGridViewPaintParts.ContentForeground;
            if (rest != 0)
                base.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, rest);
            if ((paintParts & DataGridViewPaintParts.ContentForeground) == 0 || !(formattedValue is string text))
                return;
            bool selected = (cellState & DataGridViewElementStates.Selected) != 0;
            TextRenderer.DrawText(graphics, text, cellStyle.Font, cellBounds, selected ? cellStyle.SelectionForeColor : cellStyle.ForeColor,
                TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
    }
}
