// Stands in for Infragistics' Windows Forms controls: the editors of Infragistics.Win.UltraWinEditors.
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    /// <summary>A plain text box.</summary>
    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        public ScrollBars Scrollbars
        {
            get => ScrollBars;
            set => ScrollBars = value;
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A plain check box.</summary>
    public class UltraCheckEditor : CheckBox
    {
    }
}
