// Stands in for Telerik UI for WinForms: RadGridView (on DataGridView) with its MasterTemplate and text columns.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
    public enum GridViewAutoSizeColumnsMode { None, Fill }
    public enum ScrollState { AutoHide, AlwaysShow, AlwaysHide }
    public enum GridViewSelectionMode { FullRowSelect, CellSelect }

    public class TableViewDefinition { }

    public class GridViewTextBoxColumn : DataGridViewTextBoxColumn
    {
        /// <summary>The data field the column shows.</summary>
        public string FieldName { get => DataPropertyName; set => DataPropertyName = value; }
    }

    /// <summary>The grid's settings as Telerik groups them; each maps onto the DataGridView.</summary>
    public class GridViewTemplate : ISupportInitialize
    {
        readonly RadGridView grid;
        internal GridViewTemplate(RadGridView grid) { this.grid = grid; }
        public DataGridViewColumnCollection Columns => grid.Columns;
        public bool AllowAddNewRow { get => grid.AllowUserToAddRows; set => grid.AllowUserToAddRows = value; }
        public bool AllowDeleteRow { get => grid.AllowUserToDeleteRows; set => grid.AllowUserToDeleteRows = value; }
        public bool AllowEditRow { get => !grid.ReadOnly; set => grid.ReadOnly = !value; }
        public bool AutoGenerateColumns { get => grid.AutoGenerateColumns; set => grid.AutoGenerateColumns = value; }
        public GridViewAutoSizeColumnsMode AutoSizeColumnsMode
        {
            get => grid.AutoSizeColumnsMode == DataGridViewAutoSizeColumnsMode.Fill ? GridViewAutoSizeColumnsMode.Fill : GridViewAutoSizeColumnsMode.None;
            set => grid.AutoSizeColumnsMode = value == GridViewAutoSizeColumnsMode.Fill ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
        }
        public bool EnableAlternatingRowColor
        {
            get => grid.AlternatingRowsDefaultCellStyle.BackColor == Color.AliceBlue;
            set => grid.AlternatingRowsDefaultCellStyle.BackColor = value ? Color.AliceBlue : Color.Empty;
        }
        /// <summary>
        /// EnableGrouping, HorizontalScrollState, ShowFilteringRow and ViewDefinition only keep the
        /// value set; in Telerik they turn on grouping, set the horizontal scroll bar, show the
        /// filter row and pick the view.
        /// </summary>
        public bool EnableGrouping { get; set; }
        public ScrollState HorizontalScrollState { get; set; }
        public GridViewSelectionMode SelectionMode
        {
            get => grid.SelectionMode == DataGridViewSelectionMode.FullRowSelect ? GridViewSelectionMode.FullRowSelect : GridViewSelectionMode.CellSelect;
            set => grid.SelectionMode = value == GridViewSelectionMode.FullRowSelect ? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.CellSelect;
        }
        public bool ShowFilteringRow { get; set; }
        public bool ShowRowHeaderColumn { get => grid.RowHeadersVisible; set => grid.RowHeadersVisible = value; }
        public TableViewDefinition ViewDefinition { get; set; }
        /// <summary>
        /// BeginInit and EndInit do nothing here, while Telerik defers the template's setup between
        /// them.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RadGridView : DataGridView
    {
        public RadGridView() { MasterTemplate = new GridViewTemplate(this); }
        public GridViewTemplate MasterTemplate { get; }
        /// <summary>
        /// ShowGroupPanel only keeps its value; Telerik shows the grouping panel above the grid.
        /// </summary>
        public bool ShowGroupPanel { get; set; }
        public bool AutoScroll { get; set; }
    }
}
