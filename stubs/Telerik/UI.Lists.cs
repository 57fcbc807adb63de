// Stand-in for Telerik UI for WinForms (Telerik.WinControls.UI.dll, a commercial library that no package
// registry serves). It replaces RadDropDownList, RadListControl and their RadListDataItem items with a
// WinForms ComboBox and ListBox: unbound items are RadListDataItem objects in the list; bound rows
// (DataSource/DisplayMember/ValueMember) are handed out as RadListDataItem wrappers of the row.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI.Data;

namespace Telerik.WinControls.UI.Data
{
    public delegate void PositionChangedEventHandler(object sender, PositionChangedEventArgs e);

    public class PositionChangedEventArgs : EventArgs
    {
        public PositionChangedEventArgs(int position) { Position = position; }
        public int Position { get; }
    }
}

namespace Telerik.WinControls.UI
{
    public class RadListDataItem
    {
        string text;
        object value;
        bool hasValue;
        internal ListControl Owner;
        object boundItem;

        public RadListDataItem() { }
        public RadListDataItem(string text) { this.text = text; }
        public RadListDataItem(string text, object value) : this(text) { Value = value; }

        /// <summary>The item for an entry of a list control: the item itself, or a wrapper of a bound row.</summary>
        internal static RadListDataItem For(ListControl owner, object entry)
        {
            if (entry == null) return null;
            var item = entry as RadListDataItem ?? new RadListDataItem { boundItem = entry };
            item.Owner = owner;
            return item;
        }

        internal static IList EntriesOf(ListControl owner) =>
            owner is ComboBox combo ? (IList)combo.Items : ((ListBox)owner).Items;

        /// <summary>The row (DataRowView, string, …) this item stands for when the list is bound.</summary>
        public object DataBoundItem => boundItem;

        public string Text
        {
            get => boundItem != null ? Owner.GetItemText(boundItem) : text;
            set => text = value;
        }

        /// <summary>Bound: the ValueMember field of the row (the row itself without ValueMember); unbound: the value set, else Text.</summary>
        public object Value
        {
            get
            {
                if (boundItem == null) return hasValue ? value : Text;
                return string.IsNullOrEmpty(Owner.ValueMember) ? boundItem : this[Owner.ValueMember];
            }
            set { this.value = value; hasValue = true; }
        }

        public object Tag { get; set; }
        public bool Enabled { get; set; } = true;
        public ContentAlignment TextAlignment { get; set; } = ContentAlignment.MiddleLeft;

        public int Index => Owner == null ? -1 : EntriesOf(Owner).IndexOf(boundItem ?? this);

        /// <summary>A field of the bound row by name (a column of a DataRowView); Nothing when unbound.</summary>
        public object this[string name] =>
            boundItem == null ? null : TypeDescriptor.GetProperties(boundItem).Find(name, true)?.GetValue(boundItem);

        public override string ToString() => Text;
    }

    public class RadListDataItemCollection : IEnumerable<RadListDataItem>
    {
        readonly ListControl owner;

        internal RadListDataItemCollection(ListControl owner) { this.owner = owner; }

        IList Entries => RadListDataItem.EntriesOf(owner);

        public int Count => Entries.Count;
        public RadListDataItem this[int index] => RadListDataItem.For(owner, Entries[index]);

        public void Add(RadListDataItem item) { item.Owner = owner; Entries.Add(item); }
        public void Add(string text) => Add(new RadListDataItem(text));
        public void AddRange(IEnumerable<RadListDataItem> items) { foreach (var item in items) Add(item); }
        public void AddRange(IEnumerable<string> texts) { foreach (var text in texts) Add(text); }
        public void Clear() => Entries.Clear();

        public IEnumerator<RadListDataItem> GetEnumerator()
        {
            foreach (var entry in Entries) yield return RadListDataItem.For(owner, entry);
        }

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class RadListDataItemReadOnlyCollection : Telerik.WinControls.Data.IReadOnlyCollection<RadListDataItem>
    {
        readonly List<RadListDataItem> items;

        internal RadListDataItemReadOnlyCollection(IEnumerable<RadListDataItem> items) { this.items = items.ToList(); }

        public int Count => items.Count;
        public RadListDataItem this[int index] => items[index];
        public IEnumerator<RadListDataItem> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>A combo box of RadListDataItem; SelectedIndexChanged carries the new position.</summary>
    public class RadDropDownList : ComboBox, ISupportInitialize
    {
        public RadDropDownList() { Items = new RadListDataItemCollection(this); }

        public new RadListDataItemCollection Items { get; }

        public new RadDropDownStyle DropDownStyle
        {
            get => base.DropDownStyle == ComboBoxStyle.DropDownList ? RadDropDownStyle.DropDownList : RadDropDownStyle.DropDown;
            set => base.DropDownStyle = value == RadDropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
        }

        public bool DropDownAnimationEnabled { get; set; }

        public new RadListDataItem SelectedItem
        {
            get => SelectedIndex < 0 ? null : RadListDataItem.For(this, base.SelectedItem);
            set => base.SelectedItem = value?.DataBoundItem ?? value;
        }

        public Telerik.WinControls.Data.IReadOnlyCollection<RadListDataItem> SelectedItems =>
            new RadListDataItemReadOnlyCollection(SelectedIndex < 0 ? new RadListDataItem[0] : new[] { SelectedItem });

        /// <summary>Bound: as a WinForms combo box; unbound: the Value of the selected item, set by matching an item's Value.</summary>
        public new object SelectedValue
        {
            get => DataSource != null ? base.SelectedValue : SelectedItem?.Value;
            set
            {
                if (DataSource != null) { base.SelectedValue = value; return; }
                var match = Items.FirstOrDefault(item => Equals(item.Value, value) || Equals(item.Value?.ToString(), value?.ToString()));
                SelectedIndex = match?.Index ?? -1;
            }
        }

        public new event PositionChangedEventHandler SelectedIndexChanged;

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            SelectedIndexChanged?.Invoke(this, new PositionChangedEventArgs(SelectedIndex));
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A list box whose SelectedItems are RadListDataItem (bound rows wrapped).</summary>
    public class RadListControl : ListBox, ISupportInitialize
    {
        public new Telerik.WinControls.Data.IReadOnlyCollection<RadListDataItem> SelectedItems =>
            new RadListDataItemReadOnlyCollection(base.SelectedItems.Cast<object>().Select(entry => RadListDataItem.For(this, entry)));

        /// <summary>A bound list keeps the row at the data's current position selected (the first one after
        /// binding), as Telerik's does: Mono's ListBox drops it when DisplayMember/ValueMember follow DataSource.</summary>
        protected override void OnDisplayMemberChanged(EventArgs e) { base.OnDisplayMemberChanged(e); KeepPosition(); }
        protected override void OnValueMemberChanged(EventArgs e) { base.OnValueMemberChanged(e); KeepPosition(); }

        void KeepPosition()
        {
            if (SelectedIndex < 0 && DataManager != null && DataManager.Position >= 0 && DataManager.Position < Items.Count)
                SelectedIndex = DataManager.Position;
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
