// Replacement of DevExpress written for this project (KassenbuchII): LayoutView, a card of the current
// row (compile surface; its behaviour is issue 5).
using System.ComponentModel;
using DevExpress.Utils;
using DevExpress.XtraLayout;

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewOptionsView
    {
        public bool ShowCardExpandButton { get; set; } = true;
        public bool ShowCardFieldBorders { get; set; }
        public bool ShowHeaderPanel { get; set; } = true;
    }
    public class OptionsItemText { public int TextToControlDistance { get; set; } }
    public class LayoutViewOptionsSingleRecordMode
    {
        public bool StretchCardToViewHeight { get; set; }
        public bool StretchCardToViewWidth { get; set; }
    }

    public class LayoutViewField : BaseLayoutItem
    {
        public int EditorPreferredWidth { get; set; }
    }

    public class LayoutViewCardItemCollection : System.Collections.ObjectModel.Collection<BaseLayoutItem>
    {
        public void AddRange(BaseLayoutItem[] items) { foreach (var i in items) Add(i); }
    }

    public class LayoutViewCard : BaseLayoutItem
    {
        public LayoutViewCardItemCollection Items { get; } = new LayoutViewCardItemCollection();
        public GroupElementLocation HeaderButtonsLocation { get; set; }
        public OptionsItemText OptionsItemText { get; } = new OptionsItemText();
    }

    public class LayoutView : DevExpress.XtraGrid.Views.Base.ColumnView
    {
        public LayoutViewCard TemplateCard { get; set; }
        public LayoutViewOptionsView OptionsView { get; } = new LayoutViewOptionsView();
        public OptionsItemText OptionsItemText { get; } = new OptionsItemText();
        public LayoutViewOptionsSingleRecordMode OptionsSingleRecordMode { get; } = new LayoutViewOptionsSingleRecordMode();
        public bool ActiveFilterEnabled { get; set; } = true;
        public string CardCaptionFormat { get; set; } = "";
        public string PaintStyleName { get; set; } = "";
    }
}
