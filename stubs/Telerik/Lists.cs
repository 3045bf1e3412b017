// Stands in for Telerik UI for WinForms: RadDropDownList and RadListControl with their RadListDataItem items,
// data binding (DataSource/DisplayMember/ValueMember), selection and selection events, on ComboBox and ListBox.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI.Data;

namespace Telerik.WinControls.UI.Data
{
    public class PositionChangedEventArgs : EventArgs
    {
        public PositionChangedEventArgs(int position) { Position = position; }
        public int Position { get; }
    }
    public delegate void PositionChangedEventHandler(object sender, PositionChangedEventArgs e);
}

namespace Telerik.WinControls.UI
{
    public class RadListDataItem
    {
        object value;
        public string Text { get; set; } = "";
        /// <summary>Bound: the ValueMember field of the row. Unbound: the value given, else the Text.</summary>
        public object Value { get => value ?? (DataBoundItem == null ? Text : null); set => this.value = value; }
        public object DataBoundItem { get; internal set; }
        /// <summary>
        /// TextAlignment and TextOrientation are only kept here; Telerik lays out the item's text
        /// by them.
        /// </summary>
        public ContentAlignment TextAlignment { get; set; }
        public Orientation TextOrientation { get; set; }
        /// <summary>A field of the bound row by name.</summary>
        public object this[string name] => RadListDataItemCollection.Field(DataBoundItem, name);
        public override string ToString() => Text;
    }

    /// <summary>The items of a list; mirrored into the underlying WinForms list so it shows them.</summary>
    public class RadListDataItemCollection : Collection<RadListDataItem>
    {
        readonly IList native;
        internal RadListDataItemCollection(IList native) { this.native = native; }

        /// <summary>Adds items, or texts as new items.</summary>
        public void AddRange(params object[] items)
        {
            foreach (var o in items) Add(o as RadListDataItem ?? new RadListDataItem { Text = Convert.ToString(o) });
        }

        protected override void InsertItem(int index, RadListDataItem item)
        {
            base.InsertItem(index, item);
            if (index == native.Count) native.Add(item); else native.Insert(index, item);
        }
        protected override void RemoveItem(int index) { native.RemoveAt(index); base.RemoveItem(index); }
        protected override void SetItem(int index, RadListDataItem item) { base.SetItem(index, item); native[index] = item; }
        protected override void ClearItems() { native.Clear(); base.ClearItems(); }

        internal int IndexOfValue(object v)
        {
            for (int i = 0; i < Count; i++) if (SameValue(this[i].Value, v)) return i;
            return -1;
        }
        static bool SameValue(object a, object b) =>
            Equals(a, b) || (a is IConvertible && b is IConvertible && !(a is DBNull) && !(b is DBNull)
                && string.Equals(Convert.ToString(a, CultureInfo.InvariantCulture), Convert.ToString(b, CultureInfo.InvariantCulture)));

        internal static object Field(object row, string name)
        {
            if (row == null || string.IsNullOrEmpty(name)) return row;
            var p = TypeDescriptor.GetProperties(row).Find(name, true);
            return p?.GetValue(row);
        }

        /// <summary>Replaces the items by one per element of the data source.</summary>
        internal void Fill(object source, string display, string valueMember)
        {
            Clear();
            if (source == null) return;
            var list = ListBindingHelper.GetList(source) as IEnumerable;
            if (list == null) return;
            foreach (var row in list)
            {
                var item = new RadListDataItem { DataBoundItem = row, Text = Convert.ToString(Field(row, display)) ?? "" };
                item.Value = string.IsNullOrEmpty(valueMember) ? row : Field(row, valueMember);
                Add(item);
            }
        }
    }

    /// <summary>Binding and change-notification shared by the two list controls.</summary>
    internal sealed class ListBinding
    {
        public object Source;
        public string Display = "", Value = "";
        IBindingList watched;
        public Action Changed;

        public void Watch()
        {
            if (watched != null) watched.ListChanged -= OnListChanged;
            watched = (Source is System.Data.DataTable t ? t.DefaultView : Source) as IBindingList;
            if (watched != null) watched.ListChanged += OnListChanged;
        }
        void OnListChanged(object s, ListChangedEventArgs e)
        {
            // Only added rows, deleted rows and resets rebuild the items here; an edited field of
            // a row leaves the item's text unchanged, whereas the Telerik lists follow such
            // changes.
            if (e.ListChangedType == ListChangedType.ItemAdded || e.ListChangedType == ListChangedType.ItemDeleted || e.ListChangedType == ListChangedType.Reset)
                Changed?.Invoke();
        }
        public object List => Source is System.Data.DataSet ds ? (ds.Tables.Count > 0 ? ds.Tables[0] : null) : Source;
    }

    public class RadDropDownList : ComboBox, ISupportInitialize
    {
        readonly ListBinding binding = new ListBinding();
        int quiet;

        public RadDropDownList()
        {
            Items = new RadListDataItemCollection(base.Items);
            binding.Changed = () => Rebind(true);
        }

        public new RadListDataItemCollection Items { get; }
        public new event PositionChangedEventHandler SelectedIndexChanged;
        public new event EventHandler SelectedValueChanged;

        public new object DataSource
        {
            get => binding.Source;
            set { if (value == null && binding.Source == null) return; binding.Source = value; binding.Watch(); Rebind(false); }
        }
        public new string DisplayMember { get => binding.Display; set { binding.Display = value ?? ""; if (binding.Source != null) Rebind(true); } }
        public new string ValueMember { get => binding.Value; set { binding.Value = value ?? ""; if (binding.Source != null) Rebind(true); } }

        public new RadDropDownStyle DropDownStyle
        {
            get => base.DropDownStyle == ComboBoxStyle.DropDownList ? RadDropDownStyle.DropDownList : RadDropDownStyle.DropDown;
            set => base.DropDownStyle = value == RadDropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
        }
        /// <summary>
        /// Only kept; the drop-down never animates here, unlike Telerik, which animates the popup
        /// when this is true.
        /// </summary>
        public bool DropDownAnimationEnabled { get; set; }

        /// <summary>An index outside the items is ignored.</summary>
        public new int SelectedIndex { get => base.SelectedIndex; set { if (value >= -1 && value < Items.Count) base.SelectedIndex = value; } }
        public new RadListDataItem SelectedItem
        {
            get => base.SelectedIndex >= 0 && base.SelectedIndex < Items.Count ? Items[base.SelectedIndex] : null;
            set => SelectedIndex = value == null ? -1 : Items.IndexOf(value);
        }
        public new object SelectedValue { get => SelectedItem?.Value; set => SelectedIndex = Items.IndexOfValue(value); }

        void Rebind(bool keepIndex)
        {
            int old = base.SelectedIndex;
            object oldValue = SelectedValue;
            quiet++;
            BeginUpdate();
            try
            {
                Items.Fill(binding.List, binding.Display, binding.Value);
                if (Items.Count > 0) base.SelectedIndex = keepIndex && old >= 0 && old < Items.Count ? old : 0;
            }
            finally { EndUpdate(); quiet--; }
            if (base.SelectedIndex != old || !Equals(oldValue, SelectedValue)) RaiseChanged();
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (quiet == 0) RaiseChanged();
        }
        void RaiseChanged()
        {
            SelectedIndexChanged?.Invoke(this, new PositionChangedEventArgs(base.SelectedIndex));
            SelectedValueChanged?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>
        /// ThemeName only keeps the name and BeginInit/EndInit do nothing; Telerik applies the
        /// named theme and defers its setup between the init calls.
        /// </summary>
        public string ThemeName { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RadListControl : ListBox, ISupportInitialize
    {
        readonly ListBinding binding = new ListBinding();
        int quiet;

        public RadListControl()
        {
            Items = new RadListDataItemCollection(base.Items);
            binding.Changed = () => Rebind(true);
            IntegralHeight = false;
        }

        public new RadListDataItemCollection Items { get; }
        public new event PositionChangedEventHandler SelectedIndexChanged;
        public new event EventHandler SelectedValueChanged;

        public new object DataSource
        {
            get => binding.Source;
            set { if (value == null && binding.Source == null) return; binding.Source = value; binding.Watch(); Rebind(false); }
        }
        public new string DisplayMember { get => binding.Display; set { binding.Display = value ?? ""; if (binding.Source != null) Rebind(true); } }
        public new string ValueMember { get => binding.Value; set { binding.Value = value ?? ""; if (binding.Source != null) Rebind(true); } }

        /// <summary>Selects this one item only (or none for -1); an index outside the items is ignored.</summary>
        public new int SelectedIndex
        {
            get => base.SelectedIndex;
            set
            {
                if (value < -1 || value >= Items.Count) return;
                if (SelectionMode == SelectionMode.One) { base.SelectedIndex = value; return; }
                BeginUpdate();
                ClearSelected();
                if (value >= 0) SetSelected(value, true);
                EndUpdate();
            }
        }
        public new RadListDataItem SelectedItem
        {
            get => base.SelectedIndex >= 0 && base.SelectedIndex < Items.Count ? Items[base.SelectedIndex] : null;
            set => SelectedIndex = value == null ? -1 : Items.IndexOf(value);
        }
        public new object SelectedValue { get => SelectedItem?.Value; set => SelectedIndex = Items.IndexOfValue(value); }

        /// <summary>The selected items, in list order.</summary>
        public new Telerik.WinControls.Data.IReadOnlyCollection<RadListDataItem> SelectedItems =>
            new ReadOnlyItems(SelectedIndices.Cast<int>().Where(i => i < Items.Count).OrderBy(i => i).Select(i => Items[i]).ToList());

        void Rebind(bool keepIndex)
        {
            int old = base.SelectedIndex;
            quiet++;
            BeginUpdate();
            try
            {
                Items.Fill(binding.List, binding.Display, binding.Value);
                if (Items.Count > 0) SelectedIndex = keepIndex && old >= 0 && old < Items.Count ? old : 0;
            }
            finally { EndUpdate(); quiet--; }
            RaiseChanged();
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (quiet == 0) RaiseChanged();
        }
        void RaiseChanged()
        {
            SelectedIndexChanged?.Invoke(this, new PositionChangedEventArgs(base.SelectedIndex));
            SelectedValueChanged?.Invoke(this, EventArgs.Empty);
        }

        sealed class ReadOnlyItems : Telerik.WinControls.Data.IReadOnlyCollection<RadListDataItem>
        {
            readonly List<RadListDataItem> items;
            public ReadOnlyItems(List<RadListDataItem> items) { this.items = items; }
            public int Count => items.Count;
            public RadListDataItem this[int index] => items[index];
            public bool Contains(RadListDataItem item) => items.Contains(item);
            public int IndexOf(RadListDataItem item) => items.IndexOf(item);
            public IEnumerator<RadListDataItem> GetEnumerator() => items.GetEnumerator();
            IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
        }

        /// <summary>
        /// ThemeName only keeps the name here; Telerik styles the list with the named theme.
        /// </summary>
        public string ThemeName { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
