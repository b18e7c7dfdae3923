// Stands in for Infragistics' Windows Forms controls: the grid layout of
// Infragistics.Win.UltraWinGrid (overrides, boxes, bands, columns) and its categories, kept in
// the settings store so that a layout can be cloned, reset, copied by category, saved and loaded.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Xml;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>
    /// Imitates the Infragistics grid layout. Its override, boxes, band and columns keep their
    /// values in Settings stores reached through s.Part. Each store is given a PropertyCategories
    /// value so that Clone, CopyFrom and Save can act on only some categories. Band values whose
    /// names start with Sort count as SortedColumns, and all other band values count as Bands.
    /// </summary>
    [Flags]
    public enum PropertyCategories
    {
        AppearanceCollection = 1,
        Bands = 2,
        General = 4,
        SortedColumns = 8,
        All = AppearanceCollection | Bands | General | SortedColumns
    }

    public enum AllowAddNew { Default, No, FixedAddRowOnTop }
    public enum CellClickAction { Default }
    public enum HeaderClickAction { Default, SortSingle }
    public enum RowSizing { Default, AutoFree }
    public enum SelectType { Default, None, Single }
    public enum ShowExpansionIndicator { Default }
    public enum ViewStyleBand { Default, OutlookGroupBy }
    public enum ScrollBounds { Default, ScrollToLastItem }
    public enum ScrollStyle { Default, Immediate }
    public enum PerformAutoSizeType { VisibleRows }

    public class UltraGridLayout : ISettingsHost, IDisposable
    {
        readonly Settings s = new Settings(PropertyCategories.General);
        Settings ISettingsHost.S => s;
        internal UltraGridBase Grid;

        public UltraGridLayout()
        {
        }

        public UltraGridLayout(string key)
        {
            Key = key;
        }

        internal UltraGridLayout(UltraGridBase grid)
        {
            Grid = grid;
        }

        public string Key { get; set; }
        public UltraGridOverride Override => s.Part<UltraGridOverride>();
        public AddNewBox AddNewBox => s.Part<AddNewBox>();
        public GroupByBox GroupByBox => s.Part<GroupByBox>();
        public ViewStyleBand ViewStyleBand { get => s.Get<ViewStyleBand>(); set => s.Set(value); }
        public ScrollBounds ScrollBounds { get => s.Get<ScrollBounds>(); set => s.Set(value); }
        public ScrollStyle ScrollStyle { get => s.Get<ScrollStyle>(); set => s.Set(value); }
        public int MaxRowScrollRegions { get => s.Get<int>(); set => s.Set(value); }
        public int MaxColScrollRegions { get => s.Get<int>(); set => s.Set(value); }
        public UIElementBorderStyle BorderStyle { get => s.Get<UIElementBorderStyle>(); set => s.Set(value); }
        public BandsCollection Bands => new BandsCollection(this);

        internal UltraGridBand Band0
        {
            get
            {
                UltraGridBand band = s.Part<UltraGridBand>();
                band.Layout = this;
                return band;
            }
        }

        public UltraGridLayout Clone()
        {
            var copy = new UltraGridLayout(Key);
            copy.s.CopyFrom(s, PropertyCategories.All);
            return copy;
        }

        /// <summary>Puts every setting back to its default.</summary>
        public void Reset() => s.Reset();

        /// <summary>Takes over the source's settings of the given categories only.</summary>
        public void CopyFrom(UltraGridLayout source, PropertyCategories categories) => s.CopyFrom(source.s, categories);

        public void Save(Stream stream) => Save(stream, PropertyCategories.All);

        /// <summary>Writes the settings of the given categories as XML.</summary>
        public void Save(Stream stream, PropertyCategories categories)
        {
            using (XmlWriter w = XmlWriter.Create(stream, new XmlWriterSettings { Indent = true, CloseOutput = false }))
            {
                w.WriteStartElement("UltraGridLayout");
                if (Key != null) w.WriteAttributeString("Key", Key);
                s.Write(w, categories);
                w.WriteEndElement();
            }
        }

        /// <summary>Replaces the settings with those that Save wrote to the stream.</summary>
        public void Load(Stream stream)
        {
            var doc = new XmlDocument();
            using (XmlReader r = XmlReader.Create(stream, new XmlReaderSettings { CloseInput = false }))
            {
                // Only the first element is read, so bytes left after it in a reused file do no harm.
                r.MoveToContent();
                using (XmlReader layout = r.ReadSubtree()) doc.Load(layout);
            }
            if (doc.DocumentElement.Name != "UltraGridLayout") throw new InvalidDataException("The stream holds no grid layout.");
            s.Values.Clear();
            s.Read(doc.DocumentElement);
            s.OnChanged();
        }

        /// <summary>Lets go of the settings: a disposed layout keeps none of them.</summary>
        public void Dispose() => s.Reset();
    }

    /// <summary>The grid's named layouts, found by key or by index.</summary>
    public class LayoutsCollection : KeyedCollection<string, UltraGridLayout>
    {
        public bool Exists(string key) => Contains(key);

        protected override string GetKeyForItem(UltraGridLayout item) => item.Key;
    }

    public class UltraGridOverride : ISettingsHost
    {
        readonly Settings s = new Settings(null);
        Settings ISettingsHost.S => s;

        public AllowAddNew AllowAddNew { get => s.Get<AllowAddNew>(); set => s.Set(value); }
        public DefaultableBoolean AllowDelete { get => s.Get<DefaultableBoolean>(); set => s.Set(value); }
        public DefaultableBoolean AllowUpdate { get => s.Get<DefaultableBoolean>(); set => s.Set(value); }
        public DefaultableBoolean AllowGroupBy { get => s.Get<DefaultableBoolean>(); set => s.Set(value); }
        public DefaultableBoolean AllowRowFiltering { get => s.Get<DefaultableBoolean>(); set => s.Set(value); }
        public DefaultableBoolean RowSelectors { get => s.Get<DefaultableBoolean>(); set => s.Set(value); }
        public CellClickAction CellClickAction { get => s.Get<CellClickAction>(); set => s.Set(value); }
        public HeaderClickAction HeaderClickAction { get => s.Get<HeaderClickAction>(); set => s.Set(value); }
        public RowSizing RowSizing { get => s.Get<RowSizing>(); set => s.Set(value); }
        public SelectType SelectTypeCell { get => s.Get<SelectType>(); set => s.Set(value); }
        public SelectType SelectTypeCol { get => s.Get<SelectType>(); set => s.Set(value); }
        public SelectType SelectTypeRow { get => s.Get<SelectType>(); set => s.Set(value); }
        public ShowExpansionIndicator ExpansionIndicator { get => s.Get<ShowExpansionIndicator>(); set => s.Set(value); }
        public int RowSelectorWidth { get => s.Get<int>(); set => s.Set(value); }
        public string GroupByRowDescriptionMask { get => s.Get<string>(); set => s.Set(value); }
        public Appearance ActiveRowAppearance { get => s.Part<Appearance>(); set => s.Set(value); }
        public Appearance SelectedRowAppearance { get => s.Part<Appearance>(); set => s.Set(value); }
        public Appearance RowSelectorAppearance { get => s.Part<Appearance>(); set => s.Set(value); }
        public Appearance RowAppearance { get => s.Part<Appearance>(); set => s.Set(value); }
        public Appearance RowAlternateAppearance { get => s.Part<Appearance>(); set => s.Set(value); }
        public Appearance CellAppearance { get => s.Part<Appearance>(); set => s.Set(value); }
        public Appearance HeaderAppearance { get => s.Part<Appearance>(); set => s.Set(value); }
    }

    public class AddNewBox : ISettingsHost
    {
        readonly Settings s = new Settings(null);
        Settings ISettingsHost.S => s;
        public bool Hidden { get => s.Get(true); set => s.Set(value); }
        public string Prompt { get => s.Get<string>(); set => s.Set(value); }
    }

    public class GroupByBox : ISettingsHost
    {
        readonly Settings s = new Settings(null);
        Settings ISettingsHost.S => s;
        public bool Hidden { get => s.Get<bool>(); set => s.Set(value); }
    }

    public class BandsCollection
    {
        readonly UltraGridLayout layout;

        internal BandsCollection(UltraGridLayout layout)
        {
            this.layout = layout;
        }

        /// <summary>
        /// Only index 0 gives a band in this stub, and every other index throws. An Infragistics
        /// grid bound to hierarchical data holds one band for each level.
        /// </summary>
        public UltraGridBand this[int index] => index == 0 ? layout.Band0 : throw new ArgumentOutOfRangeException(nameof(index));
    }

    public class UltraGridBand : ISettingsHost
    {
        const string ColumnPrefix = "Column:";
        readonly Settings s = new Settings(PropertyCategories.Bands)
        {
            CategoryOf = name => name.StartsWith("Sort") ? PropertyCategories.SortedColumns : PropertyCategories.Bands
        };
        Settings ISettingsHost.S => s;
        internal UltraGridLayout Layout;

        public UltraGridOverride Override => s.Part<UltraGridOverride>();
        public ColumnsCollection Columns => new ColumnsCollection(this);

        internal string SortKey { get => s.Get<string>(); set => s.Set(value); }
        internal bool SortDescending { get => s.Get<bool>(); set => s.Set(value); }

        internal UltraGridColumn Column(string key, Type dataType)
        {
            UltraGridColumn c = s.Part<UltraGridColumn>(ColumnPrefix + key);
            c.Key = key;
            c.Band = this;
            c.DataType = dataType ?? c.DataType;
            return c;
        }

        /// <summary>The columns of the bound data, or those that the layout holds when it has none.</summary>
        internal IEnumerable<UltraGridColumn> AllColumns()
        {
            PropertyDescriptorCollection fields = Layout?.Grid?.Fields;
            if (fields != null)
                return fields.Cast<PropertyDescriptor>().Select(f => Column(f.Name, f.PropertyType)).ToList();
            return s.Values.Keys.Where(k => k.StartsWith(ColumnPrefix)).ToList().Select(k => Column(k.Substring(ColumnPrefix.Length), null)).ToList();
        }
    }

    public class ColumnsCollection : IEnumerable<UltraGridColumn>
    {
        readonly UltraGridBand band;

        internal ColumnsCollection(UltraGridBand band)
        {
            this.band = band;
        }

        public IEnumerator<UltraGridColumn> GetEnumerator() => band.AllColumns().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class UltraGridColumn : ISettingsHost
    {
        readonly Settings s = new Settings(null);
        Settings ISettingsHost.S => s;
        internal UltraGridBand Band;

        internal UltraGridColumn()
        {
        }

        public string Key { get; internal set; }
        public Type DataType { get; internal set; } = typeof(string);
        public string Format { get => s.Get<string>(); set => s.Set(value); }
        public DefaultableBoolean CellMultiLine { get => s.Get<DefaultableBoolean>(); set => s.Set(value); }
        public Appearance CellAppearance { get => s.Part<Appearance>(); set => s.Set(value); }
        public EditorWithText Editor { get; set; }

        /// <summary>Fits the column's width to the rows on screen.</summary>
        public void PerformAutoResize(PerformAutoSizeType type) => Band?.Layout?.Grid?.AutoResize(this);
    }
}
