// Replacement of DevExpress written for this project (KassenbuchII): the grid lookup editor and its
// repository item (compile surface; its behaviour is issue 5).
using System;
using System.Collections;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraEditors
{
    public enum PopupFilterMode { Default, StartsWith, Contains }

    public class GridLookUpEdit : PopupBaseEdit
    {
        protected override RepositoryItem CreateProperties() => new RepositoryItemGridLookUpEdit();
        public new RepositoryItemGridLookUpEdit Properties => (RepositoryItemGridLookUpEdit)base.Properties;
    }

    namespace Popup
    {
        public class PopupGridLookUpEditForm : PopupBaseForm
        {
            public PopupGridLookUpEditForm(GridLookUpEdit ownerEdit) : base(ownerEdit) { }
            public Control CloseButton { get; } = new Button { Height = 20 };
        }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public class ProcessNewValueEventArgs : EventArgs
    {
        public ProcessNewValueEventArgs(object displayValue) { DisplayValue = displayValue; }
        public object DisplayValue { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void ProcessNewValueEventHandler(object sender, ProcessNewValueEventArgs e);
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemLookUpEditBase : RepositoryItemPopupBase
    {
        public object DataSource { get; set; }
        public string DisplayMember { get; set; } = "";
        public string ValueMember { get; set; } = "";
        public BestFitMode BestFitMode { get; set; }
        public bool ImmediatePopup { get; set; }
        public event ProcessNewValueEventHandler ProcessNewValue;
        protected internal void RaiseProcessNewValue(object sender, ProcessNewValueEventArgs e) => ProcessNewValue?.Invoke(sender, e);
    }

    public class RepositoryItemGridLookUpEdit : RepositoryItemLookUpEditBase
    {
        readonly Hashtable propertyStore = new Hashtable();
        public override string EditorTypeName => "GridLookUpEdit";
        protected override BaseEdit CreateEditorInstance() => new GridLookUpEdit();
        public GridView View { get; set; } = new GridView();
        public PopupFilterMode PopupFilterMode { get; set; }
        public bool AutoComplete { get; set; } = true;
        /// <summary>Stored settings; the program clears it by reflection.</summary>
        protected IDictionary PropertyStore => propertyStore;
    }
}
