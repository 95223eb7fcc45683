// Stand-in for the DevExpress WinForms grid, written from what MeSupport's dialogs call and nothing
// more. DevExpress is served by no package registry here and does not run on Mono, so GridControl
// is a DataGridView showing the rows of its DataTable, and GridView, its MainView, drives it: a row
// handle is the index of a row in the grid, and a negative handle means no row.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    public class GridControl : DataGridView
    {
        BaseView mainView;

        public GridControl()
        {
            AllowUserToAddRows = AllowUserToDeleteRows = AllowUserToResizeRows = false;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            MultiSelect = false;
            ScrollBars = ScrollBars.Vertical;
            BackgroundColor = SystemColors.Window;
            BorderStyle = BorderStyle.None;
        }
        public BaseView MainView { get => mainView; set { mainView = value; if (value != null) value.GridControl = this; } }
        public List<BaseView> ViewCollection { get; } = new List<BaseView>();
        public GridEmbeddedNavigator EmbeddedNavigator { get; } = new GridEmbeddedNavigator();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();

        /// <summary>A DataTable gets one text column per table column, named after it and headed
        /// by its caption; any other source lets the grid make its own columns.</summary>
        public new object DataSource
        {
            get => base.DataSource;
            set
            {
                AutoGenerateColumns = !(value is DataTable);
                Columns.Clear();
                if (value is DataTable table)
                    foreach (DataColumn c in table.Columns)
                        Columns.Add(new DataGridViewTextBoxColumn { Name = c.ColumnName, DataPropertyName = c.ColumnName, HeaderText = c.Caption, AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill });
                base.DataSource = value;
            }
        }

        /// <summary>Reloads every row from the data source.</summary>
        public void RefreshDataSource()
        {
            if (DataSource != null && BindingContext != null) ((CurrencyManager)BindingContext[DataSource, DataMember]).Refresh();
        }
    }

    public class GridEmbeddedNavigator
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
}

namespace DevExpress.XtraGrid.Columns
{
    /// <summary>A grid column, by the table column (field) it shows.</summary>
    public class GridColumn
    {
        internal GridColumn(DataGridViewColumn column)
        {
            Column = column;
            OptionsColumn = new OptionsColumn(column);
            AppearanceCell.Changed = () => AppearanceCell.ApplyTo(column.DefaultCellStyle);
            AppearanceHeader.Changed = () => AppearanceHeader.ApplyTo(column.HeaderCell.Style);
        }
        internal DataGridViewColumn Column { get; }
        public string FieldName { get => Column.DataPropertyName; set => Column.DataPropertyName = value; }
        /// <summary>Showing or hiding a column shares the grid's width out again (Mono's grid does
        /// it when a column's size mode is set, not when a column is hidden).</summary>
        public bool Visible
        {
            get => Column.Visible;
            set
            {
                Column.Visible = value;
                DataGridViewAutoSizeColumnMode mode = Column.AutoSizeMode;
                Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                Column.AutoSizeMode = mode;
            }
        }
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public OptionsColumn OptionsColumn { get; }
    }

    public class OptionsColumn
    {
        readonly DataGridViewColumn c;
        bool fixedWidth;
        internal OptionsColumn(DataGridViewColumn column) { c = column; }
        public bool AllowEdit { get => !c.ReadOnly; set => c.ReadOnly = !value; }
        public bool AllowSize { get => c.Resizable != DataGridViewTriState.False; set => c.Resizable = value ? DataGridViewTriState.True : DataGridViewTriState.False; }
        public bool AllowMove { get; set; } = true;
        /// <summary>False keeps a click on the header from sorting the rows.</summary>
        public DefaultBoolean AllowSort
        {
            get => c.SortMode == DataGridViewColumnSortMode.NotSortable ? DefaultBoolean.False : DefaultBoolean.Default;
            set => c.SortMode = value == DefaultBoolean.False ? DataGridViewColumnSortMode.NotSortable : DataGridViewColumnSortMode.Automatic;
        }
        /// <summary>True sizes the column to its cells instead of sharing out the grid's width.</summary>
        public bool FixedWidth
        {
            get => fixedWidth;
            set { fixedWidth = value; c.AutoSizeMode = value ? DataGridViewAutoSizeColumnMode.AllCells : DataGridViewAutoSizeColumnMode.Fill; }
        }
        public bool ShowInExpressionEditor { get; set; } = true;
    }

    public class GridColumnCollection
    {
        readonly Func<string, GridColumn> find;
        internal GridColumnCollection(Func<string, GridColumn> find) { this.find = find; }
        /// <summary>The column showing the named field, or null.</summary>
        public GridColumn this[string fieldName] => find(fieldName);
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public abstract class BaseView : Component, ISupportInitialize
    {
        GridControl grid;
        public GridControl GridControl { get => grid; set { if (grid == value) return; grid = value; if (value != null) Attach(value); } }
        public string Name { get; set; }
        public BorderStyles BorderStyle { get; set; }
        protected abstract void Attach(GridControl grid);
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle)
        {
            PrevFocusedRowHandle = prevFocusedRowHandle;
            FocusedRowHandle = focusedRowHandle;
        }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum DrawFocusRectStyle { Default, RowFocus, RowFullFocus }

    public class RowClickEventArgs : EventArgs
    {
        public RowClickEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
    }
    public delegate void RowClickEventHandler(object sender, RowClickEventArgs e);

    /// <summary>Asks how one cell is painted: the colours and font set on Appearance are used.</summary>
    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column) { RowHandle = rowHandle; Column = column; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);

    public class GridViewAppearances
    {
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
    }
    public class GridOptionsBehavior { public bool Editable { get; set; } = true; }
    public class GridOptionsCustomization { public bool AllowFilter { get; set; } = true; }
    public class GridOptionsFind { public string FindNullPrompt { get; set; } }
    public class GridOptionsMenu { public bool EnableColumnMenu { get; set; } = true; public bool EnableGroupPanelMenu { get; set; } = true; }
    public class GridOptionsSelection { public bool EnableAppearanceFocusedCell { get; set; } = true; public bool EnableAppearanceHideSelection { get; set; } = true; }
    public class GridOptionsView { public bool ShowGroupPanel { get; set; } = true; public bool ShowIndicator { get; set; } = true; }

    public class GridView : BaseView
    {
        const int NoRow = int.MinValue;
        readonly Dictionary<DataGridViewColumn, GridColumn> columns = new Dictionary<DataGridViewColumn, GridColumn>();
        int focused = NoRow;

        public GridView()
        {
            Columns = new GridColumnCollection(name => ColumnOf(GridControl?.Columns[name]));
            Appearance.SelectedRow.Changed = Sync;
        }
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public GridColumnCollection Columns { get; }
        public int DetailHeight { get; set; }
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsFind OptionsFind { get; } = new GridOptionsFind();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event RowClickEventHandler RowClick;
        public event RowClickEventHandler RowCellClick;
        public event EventHandler DoubleClick;
        public event RowCellStyleEventHandler RowCellStyle;

        /// <summary>The focused row; setting a handle of a row moves the grid's current row there
        /// (raising FocusedRowChanged), other handles are ignored.</summary>
        public int FocusedRowHandle
        {
            get => GridControl?.CurrentCell?.RowIndex ?? NoRow;
            set
            {
                GridControl g = GridControl;
                // (Mono's Columns.GetFirstColumn finds no visible column, so they are searched here.)
                DataGridViewColumn first = g?.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).FirstOrDefault();
                if (first != null && IsRow(value)) g.CurrentCell = g[first.Index, value];
            }
        }

        /// <summary>The table row shown at the handle, or null when the handle has no row.</summary>
        public DataRow GetDataRow(int rowHandle) => IsRow(rowHandle) ? (GridControl.Rows[rowHandle].DataBoundItem as DataRowView)?.Row : null;
        /// <summary>The handle of the row at that position of the data source, or a negative one.</summary>
        public int GetRowHandle(int dataSourceIndex) => IsRow(dataSourceIndex) ? dataSourceIndex : NoRow;
        public void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            DataRow row = GetDataRow(rowHandle);
            if (row != null) row[fieldName] = value;
        }
        public void SelectRow(int rowHandle) { if (IsRow(rowHandle)) GridControl.Rows[rowHandle].Selected = true; }
        public void Focus() => GridControl?.Focus();
        public void UpdateCurrentRow() => GridControl?.EndEdit();
        public override void EndInit() => Sync();

        bool IsRow(int handle) => GridControl != null && handle >= 0 && handle < GridControl.Rows.Count;
        GridColumn ColumnOf(DataGridViewColumn c)
        {
            if (c == null) return null;
            if (!columns.TryGetValue(c, out GridColumn gc)) columns[c] = gc = new GridColumn(c);
            return gc;
        }

        /// <summary>Hands the view's options and selected-row colours to the grid.</summary>
        void Sync()
        {
            GridControl g = GridControl;
            if (g == null) return;
            g.ReadOnly = !OptionsBehavior.Editable;
            g.RowHeadersVisible = OptionsView.ShowIndicator;
            AppearanceObject sel = Appearance.SelectedRow;
            if (!sel.BackColor.IsEmpty) g.DefaultCellStyle.SelectionBackColor = sel.BackColor;
            if (!sel.ForeColor.IsEmpty) g.DefaultCellStyle.SelectionForeColor = sel.ForeColor;
        }

        protected override void Attach(GridControl g)
        {
            // The grid drops its current cell while it rebinds (as when its window is made), so
            // only a move to another row counts as a change of the focused row.
            g.CurrentCellChanged += (s, e) =>
            {
                int now = g.CurrentCell?.RowIndex ?? NoRow, prev = focused;
                if (now == prev || now < 0) return;
                focused = now;
                FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, now));
            };
            g.CellMouseClick += (s, e) =>
            {
                if (e.RowIndex < 0) return;
                RowClick?.Invoke(this, new RowClickEventArgs(e.RowIndex));
                if (e.ColumnIndex >= 0) RowCellClick?.Invoke(this, new RowClickEventArgs(e.RowIndex));
            };
            g.DoubleClick += (s, e) => DoubleClick?.Invoke(this, e);
            g.CellFormatting += (s, e) =>
            {
                if (RowCellStyle == null || e.RowIndex < 0 || e.ColumnIndex < 0) return;
                var args = new RowCellStyleEventArgs(e.RowIndex, ColumnOf(g.Columns[e.ColumnIndex]));
                RowCellStyle(this, args);
                args.Appearance.ApplyTo(e.CellStyle);
            };
            Sync();
        }
    }
}
