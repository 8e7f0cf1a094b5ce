// Replacement of DevExpress written for this project (KassenbuchII): helper types of the editors
// (buttons, item lists, event arguments, masks, enums).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>
    /// Plain holders and event arguments for the editor and grid replacements.
    /// ComboBoxItemCollection raises CollectionChanged after every change to its list.
    /// EditorButtonCollection raises it for an insert, a removal, a clear, or a Visible change on
    /// any button added to it. The mask settings and enums are only stored here and have no
    /// behavior in this file.
    /// </summary>
    public enum ButtonPredefines { Glyph, Close, Right, Left, Up, Down, Ok, Plus, Minus, Ellipsis, Delete, Undo, Redo, Combo, SpinUp, SpinDown, SpinRight, SpinLeft, DropDown, Search, Clear, Separator }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum CheckStyles { Standard, Radio, UserDefined }
    public enum BestFitMode { None, BestFit, BestFitResizePopup }

    /// <summary>A button of a ButtonEdit; Visible shows or hides it.</summary>
    public class EditorButton
    {
        bool visible = true;
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; }
        public bool Visible { get => visible; set { visible = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public event EventHandler Changed;
    }

    public class EditorButtonCollection : Collection<EditorButton>
    {
        public event EventHandler CollectionChanged;
        public void AddRange(EditorButton[] buttons) { foreach (var b in buttons) Add(b); }
        protected override void InsertItem(int index, EditorButton item)
        {
            base.InsertItem(index, item);
            item.Changed += (s, e) => CollectionChanged?.Invoke(this, EventArgs.Empty);
            CollectionChanged?.Invoke(this, EventArgs.Empty);
        }
        protected override void RemoveItem(int index) { base.RemoveItem(index); CollectionChanged?.Invoke(this, EventArgs.Empty); }
        protected override void ClearItems() { base.ClearItems(); CollectionChanged?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>The items of a combo box; CollectionChanged lets shown editors reload.</summary>
    public class ComboBoxItemCollection : IList
    {
        readonly List<object> items = new List<object>();
        public event EventHandler CollectionChanged;
        void Changed() => CollectionChanged?.Invoke(this, EventArgs.Empty);

        public int Add(object item) { items.Add(item); Changed(); return items.Count - 1; }
        public void AddRange(ICollection collection) { foreach (var o in collection) items.Add(o); Changed(); }
        public void AddRange(object[] collection) => AddRange((ICollection)collection);
        public void Clear() { items.Clear(); Changed(); }
        public int Count => items.Count;
        public int IndexOf(object item) => items.IndexOf(item);
        public bool Contains(object item) => items.Contains(item);
        public void Insert(int index, object item) { items.Insert(index, item); Changed(); }
        public void Remove(object item) { items.Remove(item); Changed(); }
        public void RemoveAt(int index) { items.RemoveAt(index); Changed(); }
        public object this[int index] { get => items[index]; set { items[index] = value; Changed(); } }
        public bool IsReadOnly => false;
        public bool IsFixedSize => false;
        public object SyncRoot => this;
        public bool IsSynchronized => false;
        public void CopyTo(Array array, int index) => ((ICollection)items).CopyTo(array, index);
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public class ChangingEventArgs : CancelEventArgs
    {
        public ChangingEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; }
        public object NewValue { get; set; }
    }
    public delegate void ChangingEventHandler(object sender, ChangingEventArgs e);

    public class SpinEventArgs : HandledEventArgs
    {
        public SpinEventArgs(bool isSpinUp) { IsSpinUp = isSpinUp; }
        public bool IsSpinUp { get; }
    }
    public delegate void SpinEventHandler(object sender, SpinEventArgs e);

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }

    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; } = "";
        public bool UseMaskAsDisplayFormat { get; set; }
    }
}

namespace DevExpress.Data.Mask
{
    public static class DateTimeMaskManager
    {
        /// <summary>Kept for the program's setting; the date editors of this replacement never clear a value on select-all.</summary>
        public static bool DoNotClearValueOnInsertAfterSelectAll { get; set; }
    }
}
